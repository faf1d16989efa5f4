/*
 * Represents device event 6, named InstrumentStatus, which carries a temperature and an air
 * pressure. ToBinaryStream writes the two values and ParseBinaryStream reads them, both in the
 * order temperature then air pressure, so the two methods must change together. Only parsing
 * records its outcome in the inherited Parsed flag. The base event type identifies the class
 * through the id, name, internal-flag and interface-id overrides.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='InstrumentStatus'/> id 6.
    /// </summary>
    [DeviceEvent()]
    internal class InstrumentStatusEvent2 : DeviceEventFromServer<InstrumentStatusEvent2>
    {
        #region Fields

        private TS16 temperature;

        private TU16 airPressure;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte InstrumentStatusEventId = 6;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public InstrumentStatusEvent2()
        {
            // Gives both fields fresh values, so the properties return defined objects before any
            // parse.
            temperature = new TS16();
            airPressure = new TU16();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public InstrumentStatusEvent2(TS16 temperature, TU16 airPressure)
        {
            this.temperature = temperature;
            this.airPressure = airPressure;
        }
        #endregion

#region Properties
        public TS16 Temperature
        {
            get { return temperature; }
            set { temperature = value; }
        }

        public TU16 AirPressure
        {
            get { return airPressure; }
            set { airPressure = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return InstrumentStatusEventId; }
        }

        /// <summary>
        /// Specifies if event is internal only.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// server event name.
        /// </summary>
        public override string Func_Name
        {
            get { return "InstrumentStatus"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 14; }
        }

        /// <summary>
        /// Serializes the event to binary stream.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                // This write order must stay in step with the read order in ParseBinaryStream.
                temperature.ToBinaryStream(writer);
                airPressure.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // Rethrows with the original stack trace. Bytes for the temperature may already be
                // in the writer if the air pressure fails, and no Parsed state is changed on this
                // path.
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // UnPack replaces the field through its out parameter, so after a successful parse
                // a reused instance keeps none of its earlier values.
                Globals.UnPack(reader, out temperature);

                Globals.UnPack(reader, out airPressure);

                // Set only after both values have been read.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The temperature may already hold the new value when the air-pressure read fails,
                // so callers should trust Parsed rather than the fields.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

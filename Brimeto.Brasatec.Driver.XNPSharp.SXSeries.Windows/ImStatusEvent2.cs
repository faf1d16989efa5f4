/*
 * Represents device event 17, named ImStatus, which carries an ImStatus value together with a
 * temperature and an air pressure. The base event type identifies it through the Func_Id,
 * Func_Name, IsInternal and Func_InterfaceId overrides. ParseBinaryStream fills it by reading the
 * status, temperature and air pressure from the stream in that fixed order, then records the
 * outcome in the inherited Parsed flag. The constructors and setters set the same fields directly.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='ImStatus'/> id 17.
    /// </summary>
    [DeviceEvent()]
    internal class ImStatusEvent2 : DeviceEventFromServer<ImStatusEvent2>
    {
        #region Fields

        private ImStatus status;

        private TS16 temperature;

        private TU16 airPressure;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte ImStatusEventId = 17;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public ImStatusEvent2()
        {
            // Starts as Unknown, so an instance that has not been parsed or assigned carries no
            // real status.
            status = ImStatus.Unknown;
            temperature = new TS16();
            airPressure = new TU16();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public ImStatusEvent2(ImStatus status, TS16 temperature, TU16 airPressure)
        {
            this.status = status;
            this.temperature = temperature;
            this.airPressure = airPressure;
        }
        #endregion

#region Properties
        public ImStatus Status
        {
            get { return status; }
            set { status = value; }
        }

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
            get { return ImStatusEventId; }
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
            get { return "ImStatus"; }
        }

        /// <summary>
        /// Server Event Interface Id.
        /// </summary>
        public override byte Func_InterfaceId
        {
            // The same interface id, 14, is returned by every event class in this group.
            get { return 14; }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Each read starts where the previous one stopped, so the order status,
                // temperature, air pressure must match the stream layout; reordering them would
                // shift every later field.
                status =
                    (ImStatus)
                    CalrivoSerializeRoot.ReadEnum<ImStatus>(reader);

                Globals.UnPack(reader, out temperature);

                Globals.UnPack(reader, out airPressure);

                // Reached only after all three reads have succeeded.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // When a later read fails, the fields read before it have already been
                // overwritten. Parsed, not the field values, therefore tells whether the event is
                // usable, and the exception still reaches the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

#region IMPORTS
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='TiltCalibrationComplete'/> id 11, external event.
    /// </summary>
    [DeviceEvent()]
    internal class TiltCalibrationCompleteEvent2 : DeviceEventFromServer<TiltCalibrationCompleteEvent2>
    {
        #region Fields

        private TrunnionSighting offset;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte TiltCalibrationCompleteEventId = 11;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public TiltCalibrationCompleteEvent2()
        {
            offset = new TrunnionSighting();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public TiltCalibrationCompleteEvent2(TrunnionSighting offset)
        {
            this.offset = offset;
        }
        #endregion

#region Properties
        public TrunnionSighting Offset
        {
            get { return offset; }
            set { offset = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return TiltCalibrationCompleteEventId; }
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
            get { return "TiltCalibrationComplete"; }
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
                // The offset writes its own fields; its layout must match what UnPack reads back
                // in ParseBinaryStream.
                offset.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The count argument is not used; only the bytes the offset type consumes are read
                // from the stream.
                Globals.UnPack(reader, out offset);

                // Ok is set only after the offset was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marked Error first and then rethrown, so a partly read offset is never reported
                // as parsed.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

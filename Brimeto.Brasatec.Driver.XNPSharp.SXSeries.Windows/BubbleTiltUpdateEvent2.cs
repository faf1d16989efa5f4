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
    /// Event <see cref='BubbleTiltUpdate'/> id 10, external event.
    /// </summary>
    [DeviceEvent()]
    internal class BubbleTiltUpdateEvent2 : DeviceEventFromServer<BubbleTiltUpdateEvent2>
    {
        #region Fields

        private TiltMeasurement bubbleTilt;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte BubbleTiltUpdateEventId = 10;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public BubbleTiltUpdateEvent2()
        {
            bubbleTilt = new TiltMeasurement();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public BubbleTiltUpdateEvent2(TiltMeasurement bubbleTilt)
        {
            this.bubbleTilt = bubbleTilt;
        }
        #endregion

#region Properties
        public TiltMeasurement BubbleTilt
        {
            get { return bubbleTilt; }
            set { bubbleTilt = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return BubbleTiltUpdateEventId; }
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
            get { return "BubbleTiltUpdate"; }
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
                // The tilt measurement writes its own fields; its layout must match what UnPack
                // reads in ParseBinaryStream.
                bubbleTilt.ToBinaryStream(writer);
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
                // The count argument is not used; the size read is whatever the tilt measurement
                // type consumes.
                Globals.UnPack(reader, out bubbleTilt);

                // Ok is set only after the whole tilt measurement was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marked Error first and then rethrown, so callers see both the failed status and
                // the original exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

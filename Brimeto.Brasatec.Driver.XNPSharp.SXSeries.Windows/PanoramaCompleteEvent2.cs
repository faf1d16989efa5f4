using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='PanoramaComplete'/> id 14, external event.
    /// </summary>
    [Obsolete]
    [DeviceEvent()]
    internal class PanoramaCompleteEvent2 : DeviceEventFromServer<PanoramaCompleteEvent2>
    {
        #region Fields

        private TU32 imageCount;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte PanoramaCompleteEventId = 14;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public PanoramaCompleteEvent2()
        {
            imageCount = new TU32();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public PanoramaCompleteEvent2(TU32 imageCount)
        {
            this.imageCount = imageCount;
        }
        #endregion

#region Properties
        public TU32 ImageCount
        {
            get { return imageCount; }
            set { imageCount = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return PanoramaCompleteEventId; }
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
            get { return "PanoramaComplete"; }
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
                // The image count is the only field written; ParseBinaryStream reads it back with
                // the same layout.
                imageCount.ToBinaryStream(writer);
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
                // The count argument is not used, so exactly one image count is read whatever the
                // payload length says.
                Globals.UnPack(reader, out imageCount);

                // Ok is set only after the image count was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Marked Error before rethrowing, so a failed read is visible in the status as
                // well as through the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

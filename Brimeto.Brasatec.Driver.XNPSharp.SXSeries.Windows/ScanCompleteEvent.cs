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
    /// Event <see cref='ScanComplete'/> id 9, external event.
    /// </summary>
    [DeviceEvent()]
    internal class ScanCompleteEvent : DeviceEventFromServer<ScanCompleteEvent>
    {
        #region Fields

        private TU32 fileCount;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte ScanCompleteEventId = 9;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public ScanCompleteEvent()
        {
            fileCount = new TU32();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        public ScanCompleteEvent(TU32 fileCount)
        {
            this.fileCount = fileCount;
        }
        #endregion

#region Properties
        public TU32 FileCount
        {
            get { return fileCount; }
            set { fileCount = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return ScanCompleteEventId; }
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
            get { return "ScanComplete"; }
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
                // The single field is written on its own; ParseBinaryStream reads it back with the
                // same layout.
                fileCount.ToBinaryStream(writer);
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
                // The count argument is not used, so exactly one file count is read whatever the
                // payload length says.
                Globals.UnPack(reader, out fileCount);

                // Ok is set only after the file count was read without an exception.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The event is marked Error before the exception is passed on, so a failed read is
                // never left looking parsed.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

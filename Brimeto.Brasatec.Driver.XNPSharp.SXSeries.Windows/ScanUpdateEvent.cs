#region IMPROT
using System;
using Brimeto.Types;
using Brimeto.Types.Devices;
using System.ComponentModel;
using System.IO;
#endregion

namespace DeviceMessages
{
    /// <summary>
    /// Event <see cref='ScanUpdate'/> id 8, external event.
    /// </summary>
    [DeviceEvent()]
    internal class ScanUpdateEvent : DeviceEventFromServer<ScanUpdateEvent>
    {
        #region Fields

        private TU32 fileNumber;

        private ScanProgress estimation;

        private TStringA fileName;

        /// <summary>
        /// the event id.
        /// </summary>
        public const byte ScanUpdateEventId = 8;

        #endregion

        #region C'tor

        /// <summary>
        /// standard constructor.
        /// </summary>
        public ScanUpdateEvent()
        {
            fileNumber = new TU32();
            estimation = new ScanProgress();
            fileName = new TStringA();
        }


        /// <summary>
        /// inlined constructor.
        /// </summary>
        /// <param name="fileNr">file number.</param>
        /// <param name="estimation">estimation.</param>
        public ScanUpdateEvent(TU32 fileNr, ScanProgress estimation, TStringA fileName)
        {
            // The argument is stored as given, so the event holds the caller's instance, not a
            // copy of it.
            fileNumber = fileNr;
            this.estimation = estimation;
            this.fileName = fileName;
        }
        #endregion

#region Properties
        /// <summary>
        /// file number.
        /// </summary>
        public TU32 FileNumber
        {
            get { return fileNumber; }
            set { fileNumber = value; }
        }

        /// <summary>
        /// estimation.
        /// </summary>
        public ScanProgress Estimation
        {
            get { return estimation; }
            set { estimation = value; }
        }

        public TStringA FileName
        {
            get { return fileName; }
            set { fileName = value; }
        }

#endregion

        /// <summary>
        /// server event id.
        /// </summary>
        public override byte Func_Id
        {
            get { return ScanUpdateEventId; }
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
            get { return "ScanUpdate"; }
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
                // Write order is file number, progress estimate, then file name; a reader on the
                // other side expects the fields in exactly this sequence.
                fileNumber.ToBinaryStream(writer);
                estimation.ToBinaryStream(writer);
                fileName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // The exception goes on to the caller unchanged, and the writer may already hold
                // the fields written before the failure.
                throw;
            }
        }
    }
}

using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;
using Brimeto.Core;
using Brimeto.Core.FileTransfer;

namespace Brimeto.Core.FileTransfer
{
    /// <summary>
    /// Deletes a file on the device. The system outputs a return code of FILE_NOT_FOUND_E if the file does not exist.
    /// </summary>
    [Request]
    class DeleteFile_Request : DeviceRequest<DeleteFile_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and DeleteFile_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 13;

        /// <summary>
        /// Only the area and the name identify the file, and no path split is done here.
        /// </summary>
        private FileArea fileArea;
        private TStringA fileName;

        /// <summary>
        /// Deletes a file on the device. The system outputs a return code of FILE_NOT_FOUND_E if the file does not exist.
        /// </summary>
        public DeleteFile_Request()
        {
            // The defaults let a bare request serialize an empty name instead of failing on null.
            this.fileArea = FileArea.None;
            this.fileName = new TStringA();
        }

        /// <summary>
        /// Deletes a file on the device. The system outputs a return code of FILE_NOT_FOUND_E if the file does not exist.
        /// </summary>
        /// <param name="fileArea">File area where the file is located</param>
        /// <param name="fileName">Name of the file to delete</param>
        public DeleteFile_Request(FileArea fileArea, TStringA fileName)
        {
            // The caller's name object is kept by reference.
            this.fileArea = fileArea;
            this.fileName = fileName;
        }

        /// <summary>
        /// File area where the file is located
        /// </summary>
        public FileArea FileArea
        {
            get { return this.fileArea; }
            set { this.fileArea = value; }
        }

        /// <summary>
        /// Name of the file to delete
        /// </summary>
        public TStringA FileName
        {
            get { return this.fileName; }
            set { this.fileName = value; }
        }

        /// <summary>
        /// JCI Serial only - if true this function is not available to JCI GUI Tools.
        /// </summary>
        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        /// <summary>
        /// Function ID: FTP:13
        /// </summary>
        public override byte Func_Id
        {
            get { return DeleteFile_Request.Id; }
        }

        /// <summary>
        /// Function Name: DeleteFile
        /// </summary>
        public override string Func_Name
        {
            get { return "DeleteFile"; }
        }

        /// <summary>
        /// Function Interface: FTP
        /// </summary>
        public override byte Func_InterfaceId
        {
            get { return 16; }
        }

        /// <summary>
        /// Default Timeout in seconds: 30
        /// </summary>
        public override TU16 DefaultTimeOut => 30;

        /// <summary>
        /// Serializes the request.
        /// </summary>
        /// <param name="writer"></param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The area is written first and then the name, the same leading layout the other
            // single-target requests use.
            try
            {
                CalrivoSerializeRoot.WriteEnum(this.fileArea, writer);
                this.fileName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This only rethrows; the catch changes nothing.
                throw;
            }
        }
    }
}

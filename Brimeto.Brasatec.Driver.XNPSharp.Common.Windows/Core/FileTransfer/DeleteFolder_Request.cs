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
    /// Deletes a folder and its content on the device.
    /// </summary>
    [Request]
    class DeleteFolder_Request : DeviceRequest<DeleteFolder_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and DeleteFolder_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 16;

        /// <summary>
        /// These are the area and folder name that identify the folder removed with its contents.
        /// </summary>
        private FileArea fileArea;
        private TStringA folderName;

        /// <summary>
        /// Deletes a folder and its content on the device.
        /// </summary>
        public DeleteFolder_Request()
        {
            // The defaults avoid a null name when the request is built bare.
            this.fileArea = FileArea.None;
            this.folderName = new TStringA();
        }

        /// <summary>
        /// Deletes a folder and its content on the device.
        /// </summary>
        /// <param name="fileArea">File area where the folder is located</param>
        /// <param name="folderName">Name of the folder to be deleted</param>
        public DeleteFolder_Request(FileArea fileArea, TStringA folderName)
        {
            // The name is kept by reference.
            this.fileArea = fileArea;
            this.folderName = folderName;
        }

        /// <summary>
        /// File area where the folder is located
        /// </summary>
        public FileArea FileArea
        {
            get { return this.fileArea; }
            set { this.fileArea = value; }
        }

        /// <summary>
        /// Name of the folder to be deleted
        /// </summary>
        public TStringA FolderName
        {
            get { return this.folderName; }
            set { this.folderName = value; }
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
        /// Function ID: FTP:16
        /// </summary>
        public override byte Func_Id
        {
            get { return DeleteFolder_Request.Id; }
        }

        /// <summary>
        /// Function Name: DeleteFolder
        /// </summary>
        public override string Func_Name
        {
            get { return "DeleteFolder"; }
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
            // The layout is area then name, the same as DeleteFile apart from the function id.
            try
            {
                CalrivoSerializeRoot.WriteEnum(this.fileArea, writer);
                this.folderName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This only rethrows.
                throw;
            }
        }
    }
}

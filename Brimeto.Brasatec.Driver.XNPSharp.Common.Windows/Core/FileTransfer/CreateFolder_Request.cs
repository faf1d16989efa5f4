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
    /// Creates a new folder on the device.
    /// 
    /// | Name| Description| Default| units| Range|
    /// | ----- | ----- | ----- | ----- | ----- |
    /// | File Area| The file area where the folder is to be created| None| None| |
    /// | Folder Name| The name of the folder to be created| empty string| None| |
    /// </summary>
    [Request]
    class CreateFolder_Request : DeviceRequest<CreateFolder_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and CreateFolder_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 14;

        /// <summary>
        /// These are the area and the folder name, in the same order as on the wire.
        /// </summary>
        private FileArea fileArea;
        private TStringA folderName;

        /// <summary>
        /// Creates a new folder on the device.
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the folder is to be created| None| None| |
        /// | Folder Name| The name of the folder to be created| empty string| None| |
        /// </summary>
        public CreateFolder_Request()
        {
            // These match the documented defaults of None and an empty string.
            this.fileArea = FileArea.None;
            this.folderName = new TStringA();
        }

        /// <summary>
        /// Creates a new folder on the device.
        /// </summary>
        /// <param name="fileArea">File area where the folder is to be created</param>
        /// <param name="folderName">Name of the folder to be created</param>
        public CreateFolder_Request(FileArea fileArea, TStringA folderName)
        {
            // The name is stored by reference and not copied.
            this.fileArea = fileArea;
            this.folderName = folderName;
        }

        /// <summary>
        /// File area where the folder is to be created
        /// </summary>
        public FileArea FileArea
        {
            get { return this.fileArea; }
            set { this.fileArea = value; }
        }

        /// <summary>
        /// Name of the folder to be created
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
        /// Function ID: FTP:14
        /// </summary>
        public override byte Func_Id
        {
            get { return CreateFolder_Request.Id; }
        }

        /// <summary>
        /// Function Name: CreateFolder
        /// </summary>
        public override string Func_Name
        {
            get { return "CreateFolder"; }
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
            // The write order is area, then folder name, and ParseBinaryStream below must read in
            // that same order.
            try
            {
                CalrivoSerializeRoot.WriteEnum(this.fileArea, writer);
                this.folderName.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This only rethrows, with the stack trace kept.
                throw;
            }
        }

        /// <summary>
        /// De-Serializes the parameters from the request.
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // This lets the host decode a create-folder request, as it would when simulating or
            // logging the device side.
            try
            {
                // ReadEnum must read exactly as many bytes as WriteEnum writes, or the name that
                // follows will be misaligned.
                this.fileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                // The name is replaced by a newly unpacked object, overwriting the default or the
                // one the constructor set.
                Globals.UnPack<TStringA>(reader, out this.folderName);
                // Complete is set only after both fields have been read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If the read fails partway, fileArea may already be overwritten while Parsed says
                // Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

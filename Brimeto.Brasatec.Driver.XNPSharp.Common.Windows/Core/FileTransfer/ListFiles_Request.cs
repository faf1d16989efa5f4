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
    /// Lists the files in a folder
    /// 
    /// | Name| Description| Default| units| Range|
    /// | ----- | ----- | ----- | ----- | ----- |
    /// | File Area| The file area where the method searched for the files| None| None| |
    /// | Folder Name| Folder name to search from the root. Empty to search in the root.| empty string| None| |
    /// </summary>
    [Request]
    class ListFiles_Request : DeviceRequest<ListFiles_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and ListFiles_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 18;

        private FileArea fileArea;
        /// <summary>
        /// An empty name means the files listed are those in the area's root.
        /// </summary>
        private TStringA folderName;

        /// <summary>
        /// Lists the files in a folder
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the method searched for the files| None| None| |
        /// | Folder Name| Folder name to search from the root. Empty to search in the root.| empty string| None| |
        /// </summary>
        public ListFiles_Request()
        {
            // With the defaults, the request lists the root with an area of None.
            this.fileArea = FileArea.None;
            this.folderName = new TStringA();
        }

        /// <summary>
        /// Lists the files in a folder
        /// </summary>
        /// <param name="fileArea">The file area where the method searches for the files</param>
        /// <param name="folderName">Folder name to search from the root. Empty to search in the root.</param>
        public ListFiles_Request(FileArea fileArea, TStringA folderName)
        {
            // The name is stored by reference.
            this.fileArea = fileArea;
            this.folderName = folderName;
        }

        /// <summary>
        /// The file area where the method searches for the files
        /// </summary>
        public FileArea FileArea
        {
            get { return this.fileArea; }
            set { this.fileArea = value; }
        }

        /// <summary>
        /// Folder name to search from the root. Empty to search in the root.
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
        /// Function ID: FTP:18
        /// </summary>
        public override byte Func_Id
        {
            get { return ListFiles_Request.Id; }
        }

        /// <summary>
        /// Function Name: ListFiles
        /// </summary>
        public override string Func_Name
        {
            get { return "ListFiles"; }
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
            // The layout is area then name, the same as ListFolders apart from the function id.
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

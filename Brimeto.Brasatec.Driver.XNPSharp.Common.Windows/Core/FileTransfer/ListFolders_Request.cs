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
    /// Lists the content of a directory
    /// 
    /// | Name| Description| Default| units| Range|
    /// | ----- | ----- | ----- | ----- | ----- |
    /// | File Area| The file area where the method searches for the folders| None| None| |
    /// | Folder Name| Folder to lists. Empty to search from the root.| empty string| None| |
    /// </summary>
    [Request]
    class ListFolders_Request : DeviceRequest<ListFolders_Request>
    {
        /// <summary>
        /// The device matches this id within interface 16, and ListFolders_Response uses the same
        /// value.
        /// </summary>
        public const byte Id = 17;

        private FileArea fileArea;
        /// <summary>
        /// An empty name means the listing starts from the root of the area.
        /// </summary>
        private TStringA folderName;

        /// <summary>
        /// Lists the content of a directory
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the method searches for the folders| None| None| |
        /// | Folder Name| Folder to lists. Empty to search from the root.| empty string| None| |
        /// </summary>
        public ListFolders_Request()
        {
            // With the defaults, the request lists from the root and the area is None.
            this.fileArea = FileArea.None;
            this.folderName = new TStringA();
        }

        /// <summary>
        /// Lists the content of a directory
        /// </summary>
        /// <param name="fileArea">The file area where the method searches for the folders</param>
        /// <param name="folderName">Folder to list. Empty to search from the root.</param>
        public ListFolders_Request(FileArea fileArea, TStringA folderName)
        {
            // The name is stored by reference.
            this.fileArea = fileArea;
            this.folderName = folderName;
        }

        /// <summary>
        /// The file area where the method searches for the folders
        /// </summary>
        public FileArea FileArea
        {
            get { return this.fileArea; }
            set { this.fileArea = value; }
        }

        /// <summary>
        /// Folder to lists. Empty to search from the root.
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
        /// Function ID: FTP:17
        /// </summary>
        public override byte Func_Id
        {
            get { return ListFolders_Request.Id; }
        }

        /// <summary>
        /// Function Name: ListFolders
        /// </summary>
        public override string Func_Name
        {
            get { return "ListFolders"; }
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
            // The write order is area then folder name, and ParseBinaryStream reads it back the
            // same way.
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

        /// <summary>
        /// De-Serializes the parameters from the request.
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // This decodes a list-folders request from the same layout ToBinaryStream writes.
            try
            {
                // The enum width must match WriteEnum, or the name that follows is misread.
                this.fileArea = (FileArea)CalrivoSerializeRoot.ReadEnum<FileArea>(reader);
                // The unpacked name replaces the current object.
                Globals.UnPack<TStringA>(reader, out this.folderName);
                // Complete is set only after both fields are read.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If the read fails partway, fileArea may already have changed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

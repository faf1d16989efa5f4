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
    [Response]
    class ListFolders_Response : DeviceResponse<ListFolders_Response>
    {
        /// <summary>
        /// This id matches ListFolders_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 17;
        /// <summary>
        /// These are the folder names returned by the device, possibly none.
        /// </summary>
        TArray<TStringA> folders;

        /// <summary>
        /// Lists the content of a directory
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the method searches for the folders| None| None| |
        /// | Folder Name| Folder to lists. Empty to search from the root.| empty string| None| |
        /// </summary>
        public ListFolders_Response()
        {
            // An empty array means a default response serializes as an empty list instead of
            // failing on null.
            folders = new TArray<TStringA>();
        }

        /// <summary>
        /// Lists the content of a directory, providing the list of folders found
        /// </summary>
        /// <param name="folders">the list of folders found</param>
        public ListFolders_Response(TArray<TStringA> folders)
        {
            // The array is stored by reference, so changes the caller makes later show up here.
            this.folders = folders;
        }

        /// <summary>
        /// the list of folders found
        /// </summary>
        public TStringA[] Folders
        {
            // This relies on conversion operators defined on TArray, so the result is whatever
            // those operators return.
            get { return (TStringA[])this.folders; }
            // The setter converts back through the same operator, so the array is stored as TArray
            // for serialization.
            set { this.folders = (TArray<TStringA>)value; }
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
        /// Serializes the response.
        /// </summary>
        /// <param name="writer"></param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The array writes its own layout, and ParseBinaryStream relies on UnPack reading that
            // same layout.
            try
            {
                this.folders.ToBinaryStream(writer);
            }
            catch (Exception)
            {
                // This only rethrows.
                throw;
            }
        }

        /// <summary>
        /// De-Serializes the parameters from the response.
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The whole body is one array, so count is not checked against what is read.
            try
            {
                // The unpacked array replaces the default empty one.
                Globals.UnPack<TArray<TStringA>>(reader, out this.folders);
                // Complete follows a successful unpack.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If unpacking fails, folders may be left as it was while Parsed says Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

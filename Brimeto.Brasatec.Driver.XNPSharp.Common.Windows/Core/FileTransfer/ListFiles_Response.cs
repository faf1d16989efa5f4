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
    [Response]
    class ListFiles_Response : DeviceResponse<ListFiles_Response>
    {
        /// <summary>
        /// This id matches ListFiles_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 18;
        /// <summary>
        /// These are the file names returned by the device, possibly none.
        /// </summary>
        TArray<TStringA> files;

        /// <summary>
        /// Lists the files in a folder
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the method searched for the files| None| None| |
        /// | Folder Name| Folder name to search from the root. Empty to search in the root.| empty string| None| |
        /// </summary>
        public ListFiles_Response()
        {
            // An empty array keeps ToBinaryStream from failing on null for a default response.
            files = new TArray<TStringA>();
        }

        /// <summary>
        /// Lists the files in a folder
        /// </summary>
        /// <param name="files">the list of files found</param>
        public ListFiles_Response(TArray<TStringA> files)
        {
            // The array is kept by reference.
            this.files = files;
        }

        /// <summary>
        /// The list of files found
        /// </summary>
        public TStringA[] Files
        {
            // This relies on the TArray conversion operators in both directions.
            get { return (TStringA[])this.files; }
            // The value is stored as TArray so it can serialize itself.
            set { this.files = (TArray<TStringA>)value; }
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
        /// Serializes the response.
        /// </summary>
        /// <param name="writer"></param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            // The array's own layout is written, and UnPack below must read the same layout.
            try
            {
                this.files.ToBinaryStream(writer);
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
            // The body is one array, and count is not used.
            try
            {
                // The unpacked array replaces the default empty one.
                Globals.UnPack<TArray<TStringA>>(reader, out this.files);
                // Complete follows a successful unpack.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // If unpacking fails, files keeps its earlier value while Parsed says Failed.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

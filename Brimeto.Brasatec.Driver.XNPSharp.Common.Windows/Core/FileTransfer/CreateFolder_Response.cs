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
    [Response]
    class CreateFolder_Response : DeviceResponse<CreateFolder_Response>
    {
        /// <summary>
        /// This id matches CreateFolder_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 14;

        /// <summary>
        /// Creates a new folder on the device.
        /// 
        /// | Name| Description| Default| units| Range|
        /// | ----- | ----- | ----- | ----- | ----- |
        /// | File Area| The file area where the folder is to be created| None| None| |
        /// | Folder Name| The name of the folder to be created| empty string| None| |
        /// </summary>
        public CreateFolder_Response()
        {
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
            // This uses the request constant so the pair stays matched.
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
        /// Serializes the response.
        /// </summary>
        /// <param name="writer"></param>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// De-serializes the response.
        /// </summary>
        /// <param name="reader"></param>
        /// <param name="count"></param>
        /// <exception cref="Exception"></exception>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            // The reply is empty, so nothing is read and count is ignored.
            try
            {
                // The result is marked complete with no fields to fill.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // The state becomes Failed before the rethrow.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

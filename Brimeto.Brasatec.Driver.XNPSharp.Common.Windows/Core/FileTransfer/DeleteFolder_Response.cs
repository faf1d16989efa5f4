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
    [Response]
    class DeleteFolder_Response : DeviceResponse<DeleteFolder_Response>
    {
        /// <summary>
        /// This id matches DeleteFolder_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 16;

        /// <summary>
        /// Deletes a folder and its content on the device.
        /// </summary>
        public DeleteFolder_Response()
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
        /// Function ID: FTP:16
        /// </summary>
        public override byte Func_Id
        {
            // This uses the request constant so the pair stays matched.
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
            // The reply has no body, and count is not used.
            try
            {
                // The result is marked complete with no fields.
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

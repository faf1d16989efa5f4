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
    [Response]
    class DeleteFile_Response : DeviceResponse<DeleteFile_Response>
    {
        /// <summary>
        /// This id matches DeleteFile_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 13;

        /// <summary>
        /// Deletes a file on the device. The system outputs a return code of FILE_NOT_FOUND_E if the file does not exist.
        /// </summary>
        public DeleteFile_Response()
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
        /// Function ID: FTP:13
        /// </summary>
        public override byte Func_Id
        {
            // Taking the id from the request class keeps the pair in step.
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
            // The delete reply has no body, so the reader is left untouched and count is not used.
            try
            {
                // A missing file is reported by the device's return code, not by any field parsed
                // here.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is recorded before the exception goes to the caller.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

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
    /// Move / Rename a file on the device.
    /// </summary>
    [Response]
    class MoveFile_Response : DeviceResponse<MoveFile_Response>
    {
        /// <summary>
        /// This id matches MoveFile_Request.Id, and Func_Id returns the request constant rather
        /// than this one.
        /// </summary>
        public const byte Id = 12;

        /// <summary>
        /// Move / Rename a file on the device.
        /// </summary>
        public MoveFile_Response()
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
        /// Function ID: FTP:12
        /// </summary>
        public override byte Func_Id
        {
            // The id comes from the request class so that a response pairs with its request even
            // if only one constant is edited.
            get { return MoveFile_Request.Id; }
        }

        /// <summary>
        /// Function Name: MoveFile
        /// </summary>
        public override string Func_Name
        {
            get { return "MoveFile"; }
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
            // The response carries no payload, so parsing reads nothing and ignores count.
            try
            {
                // Reaching this line means the device replied, so the parse is marked complete
                // with no fields to check.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before rethrowing so the state is not left as it was when the
                // exception passes up.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

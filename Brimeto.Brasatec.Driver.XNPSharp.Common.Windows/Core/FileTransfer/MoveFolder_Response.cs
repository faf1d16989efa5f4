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
    /// Move / Rename a folder and its content on the device.
    /// </summary>
    [Response]
    class MoveFolder_Response : DeviceResponse<MoveFolder_Response>
    {
        /// <summary>
        /// This id matches MoveFolder_Request.Id, and Func_Id returns the request constant.
        /// </summary>
        public const byte Id = 15;

        /// <summary>
        /// Move / Rename a folder and its content on the device.
        /// </summary>
        public MoveFolder_Response()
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
        /// Function ID: FTP:15
        /// </summary>
        public override byte Func_Id
        {
            // This uses the request constant so the pair stays matched.
            get { return MoveFolder_Request.Id; }
        }

        /// <summary>
        /// Function Name: MoveFolder
        /// </summary>
        public override string Func_Name
        {
            get { return "MoveFolder"; }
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
            // The reply has no body, so the reader is not touched.
            try
            {
                // The result is marked complete without reading anything.
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is set before the exception goes to the caller.
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }

    }
}

/*
 * Answers the white-balance request (function 5, interface 27) with an empty payload.
 * ToBinaryStream writes nothing, and ParseBinaryStream reads nothing and marks Parsed Complete.
 * The message tells the caller only that the operation with this code replied.
 */
using Brimeto.Types;
using Brimeto.Types.Devices;
using System;
using System.IO;
using System.ComponentModel;

namespace DeviceMessages
{
    [Response]
    class WhiteBalanceResponse : DeviceResponse<WhiteBalanceResponse>
    {
        /// <summary>
        /// Matches WhiteBalanceRequest.FunctionCode.
        /// </summary>
        public const byte FunctionCode = 5;

        public WhiteBalanceResponse()
        {
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get { return false; }
        }

        public override byte Func_Id
        {
            get { return FunctionCode; }
        }

        public override string Func_Name
        {
            get { return "ChangeVideoWhiteBalance"; }
        }

        public override byte Func_InterfaceId
        {
            get { return 27; }
        }

        public override TU16 DefaultTimeOut
        {
            get { return (ushort)2; }
        }

        /// <summary>
        /// The class has no fields, so the payload is empty.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// The reader is not touched, so its position stays where the caller left it. The only
        /// possible outcome is Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                this.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

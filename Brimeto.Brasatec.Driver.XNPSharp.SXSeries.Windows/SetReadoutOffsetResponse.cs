/*
 * Reply to the readout offset request, identified by the same function code 13, interface 51 and
 * name. It carries no payload, so serializing writes nothing and parsing only records the parse
 * status.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Response]
    internal class SetReadoutOffsetResponse : DeviceResponse<SetReadoutOffsetResponse>
    {
        public const byte FunctionCode = 13;

        public SetReadoutOffsetResponse()
        {
        }

        [DefaultValue(false)]
        public override bool IsInternal
        {
            get
            {
                return false;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return FunctionCode;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "SetReadoutOffset";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No bytes are consumed from reader and count is ignored; any bytes that follow stay in
        /// the stream for the caller.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                // Failed is set before rethrowing so the status reflects the aborted parse.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

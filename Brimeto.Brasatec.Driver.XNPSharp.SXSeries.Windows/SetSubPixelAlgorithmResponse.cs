/*
 * Empty reply for the sub-pixel algorithm request, with the same function code 14, interface 51
 * and name, and with no fields and no payload.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    [Response]
    internal class SetSubPixelAlgorithmResponse : DeviceResponse<SetSubPixelAlgorithmResponse>
    {
        public const byte FunctionCode = 14;

        public SetSubPixelAlgorithmResponse()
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
                return "SetSubPixelAlgorithm";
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

        /// <summary>
        /// Writes nothing, since the reply has no content to send.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Reads no bytes and ignores count; the only effect is setting Parsed to Complete.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                // Failed is stored before the rethrow so a caller checking Parsed sees the
                // failure.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

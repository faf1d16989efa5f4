/*
 * Describes a reply message that carries no payload and is identified by function code 15 on
 * interface 51. Serializing it writes nothing. Parsing reads nothing from the stream and only sets
 * the parse status to Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to SetNoiseReduction3DRequest, with function code 15 on interface 51 kept equal to the
    /// request.
    /// </summary>
    [Response]
    internal class SetNoiseReduction3DResponse : DeviceResponse<SetNoiseReduction3DResponse>
    {
        public const byte FunctionCode = 15;

        public SetNoiseReduction3DResponse()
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
                return "SetNoiseReduction3D";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                // Other messages in this set also use interface 51 with different codes, so this
                // value and code 15 are needed together to pick out this reply.
                return 51;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // The base type decides what a zero timeout means.
                return 0;
            }
        }

        /// <summary>
        /// The acknowledgement has no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Nothing is read, so parsing always ends with Ok.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // The reader is not touched, so any bytes left in the stream are not consumed by
                // this method.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                base.Parsed = ParsedStatus.Failed;
                // The bare throw rethrows the original exception with its stack trace, after
                // Failed has been recorded.
                throw;
            }
        }
    }
}

/*
 * Describes the empty reply to the request that carries a TU16 period. It is identified by
 * function code 1 on interface 33, not interface 51. Serializing it writes no bytes. Parsing
 * consumes nothing and only marks the status Complete.
 */
using System;
using System.ComponentModel;
using System.IO;
using Brimeto.Types;
using Brimeto.Types.Devices;

namespace DeviceMessages
{
    /// <summary>
    /// Reply to SetRuntimeDataEventRateRequest. It uses function code 1 on interface 33, matching
    /// the request.
    /// </summary>
    [Response]
    internal class SetRuntimeDataEventRateResponse : DeviceResponse<SetRuntimeDataEventRateResponse>
    {
        public const byte FunctionCode = 1;

        public SetRuntimeDataEventRateResponse()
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

        /// <summary>
        /// Code 1 and interface 33 together tie this reply to SetRuntimeDataEventRateRequest, which
        /// returns the same two values, so neither can change on one side alone.
        /// </summary>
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
                return "SetRuntimeDataEventRate";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 33;
            }
        }

        public override TU16 DefaultTimeOut
        {
            get
            {
                // The request also uses zero, and the base type decides what zero means.
                return 0;
            }
        }

        /// <summary>
        /// The acknowledgement carries no payload.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// No bytes are read, so Parsed is always set to Ok.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Neither the reader nor count is used, so leftover bytes in the stream stay
                // unread here.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception exception1)
            {
                base.Parsed = ParsedStatus.Failed;
                // The bare throw keeps the original stack trace once Failed has been recorded.
                throw;
            }
        }
    }
}

/*
 * Describes the GetStatus request, which carries no payload: ToBinaryStream writes nothing and
 * ParseBinaryStream reads nothing, only recording that parsing finished. It shares interface 0x23
 * with the Delete and Write requests and uses request id 1 on it.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [RequestAttribute]
    internal class GetStatusRequest : DeviceRequest<GetStatusRequest>
    {
        public const byte RequestId = 1;

        public GetStatusRequest()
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
                return RequestId;
            }
        }

        public override string Func_Name
        {
            get
            {
                return "GetStatus";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x23;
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
        /// No bytes are consumed from the reader, so an empty body parses as Complete. The Failed
        /// branch runs only if setting Parsed itself throws.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

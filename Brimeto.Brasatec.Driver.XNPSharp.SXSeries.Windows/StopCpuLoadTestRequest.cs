/*
 * Defines the request that ends the CPU load test: function 2 on interface 0x25, named
 * "StopCpuLoadTest". Unlike StartCpuLoadTestRequest it carries no deltaTime, so ToBinaryStream
 * writes nothing and parsing only sets the inherited Parsed status to Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Function 2 on interface 0x25, sent without a payload; the reply is StopCpuLoadTestResponse
    /// with the same id.
    /// </summary>
    [RequestAttribute]
    internal class StopCpuLoadTestRequest : DeviceRequest<StopCpuLoadTestRequest>
    {
        /// <summary>
        /// This shares the value 2 with DeleteRequest. The two differ only in Func_InterfaceId,
        /// which is 0x25 here and 0x23 there.
        /// </summary>
        public const byte RequestId = 2;

        public StopCpuLoadTestRequest()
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
                return "StopCpuLoadTest";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x25;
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
        /// Writes no bytes and leaves the writer passed in untouched.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// An empty body means parsing only records success, whatever count is.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Recorded before rethrowing, so Parsed shows the failed attempt.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

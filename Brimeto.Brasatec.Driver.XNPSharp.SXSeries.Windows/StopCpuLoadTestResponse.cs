/*
 * Represents the reply that ends the CPU load test, identified by function 2 on interface 0x25 and
 * the name "StopCpuLoadTest", the same as the request. Serialization writes nothing, and parsing
 * only sets the inherited Parsed status to Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Reply to StopCpuLoadTestRequest; it has no fields, so nothing is written or read.
    /// </summary>
    [ResponseAttribute]
    internal class StopCpuLoadTestResponse : DeviceResponse<StopCpuLoadTestResponse>
    {
        /// <summary>
        /// This equals StopCpuLoadTestRequest.RequestId and DeleteResponse.ResponseId.
        /// Func_InterfaceId, 0x25 here, is what tells it apart from the Delete reply.
        /// </summary>
        public const byte ResponseId = 2;

        public StopCpuLoadTestResponse()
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
                return ResponseId;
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
                // Zero, like the other 0x25 messages shown.
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// Parsing cannot fail here because no bytes are consumed; Parsed always ends as Ok.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Failed is stored before the rethrow, so the instance's status shows the failed
                // attempt even if the caller catches the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

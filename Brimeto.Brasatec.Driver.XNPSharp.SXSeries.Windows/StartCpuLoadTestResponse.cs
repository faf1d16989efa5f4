/*
 * Describes the empty reply to the CPU load test start, which is function 1 on interface 0x25 and
 * named "StartCpuLoadTest". Neither serialization method handles any payload bytes. Parsing only
 * records Complete on the inherited Parsed property.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// The reply carries no payload. Its id and interface pair it with StartCpuLoadTestRequest.
    /// </summary>
    [ResponseAttribute]
    internal class StartCpuLoadTestResponse : DeviceResponse<StartCpuLoadTestResponse>
    {
        /// <summary>
        /// Func_Id returns this constant. Its value 1 equals StartCpuLoadTestRequest.RequestId.
        /// </summary>
        public const byte ResponseId = 1;

        public StartCpuLoadTestResponse()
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
                return "StartCpuLoadTest";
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
                // This is zero, like the request. The Delete pair are the only messages shown with
                // a nonzero default.
                return 0;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        /// <summary>
        /// With nothing to read, parsing always succeeds and the count argument is ignored.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception)
            {
                // Set before the rethrow, so the instance's status reads Failed even if the caller
                // handles the exception.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

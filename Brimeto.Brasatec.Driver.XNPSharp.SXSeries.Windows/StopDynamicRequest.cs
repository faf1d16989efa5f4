/*
 * Carries a request on interface 0x11 with function code 4 and an empty body. Unlike
 * StartDynamicRequest, it sends no PrismSpeed value. StopDynamicResponse has the same code and
 * Func_Name.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StopDynamicRequest : DeviceRequest<StopDynamicRequest>
    {
        /// <summary>
        /// The number 4 also appears on EnterDynamicReportingIndexEvent.
        /// </summary>
        public const byte FunctionCode = 4;

        public StopDynamicRequest()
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
                return "StopDynamic";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x11;
            }
        }

        /// <summary>
        /// Returns zero, like every other request here.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Writes nothing, so the body is zero bytes long.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads nothing from reader and marks the request Complete.
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

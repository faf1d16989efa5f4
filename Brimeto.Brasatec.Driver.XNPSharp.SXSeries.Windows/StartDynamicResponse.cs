/*
 * Carries a response on interface 0x11 with function code 2 and no body. StartDynamicRequest has
 * the same code and Func_Name and is the side that carries PrismSpeed.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Response]
    internal class StartDynamicResponse : DeviceResponse<StartDynamicResponse>
    {
        /// <summary>
        /// The number 2 also appears on EnterDynamicEvent. The [Response] attribute and the
        /// DeviceResponse base class set this class apart.
        /// </summary>
        public const byte FunctionCode = 2;

        public StartDynamicResponse()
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
                return "StartDynamic";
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
        /// Returns zero, matching StartDynamicRequest.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Writes no bytes.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads nothing from reader, so Parsed becomes Complete whatever bytes follow.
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

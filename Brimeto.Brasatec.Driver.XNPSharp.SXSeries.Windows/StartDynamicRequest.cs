namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Request with function code 2 on interface 0x11; its only body field is the PrismSpeed value.
    /// </summary>
    [Request]
    internal class StartDynamicRequest : DeviceRequest<StartDynamicRequest>
    {
        private PrismSpeed prismSpeed;
        /// <summary>
        /// StartDynamicResponse and EnterDynamicEvent also use code 2, so code 2 alone does not
        /// name one message.
        /// </summary>
        public const byte FunctionCode = 2;

        public StartDynamicRequest()
        {
            // The default prism speed is PrismSpeed.a, so a default-built request sends a defined value.
            this.prismSpeed = PrismSpeed.a;
        }

        public StartDynamicRequest(PrismSpeed prismSpeed)
        {
            this.prismSpeed = prismSpeed;
        }

        public PrismSpeed PrismSpeed
        {
            get
            {
                return this.prismSpeed;
            }
            set
            {
                this.prismSpeed = value;
            }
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
        /// DefaultTimeOut is 0 here, as it is for every request and response in this set.
        /// </summary>
        public override TU16 DefaultTimeOut
        {
            get
            {
                return (TU16)0;
            }
        }

        /// <summary>
        /// Uses WriteEnum, so the wire width is set by CalrivoSerializeRoot and ParseBinaryStream has
        /// to read it back with ReadEnum.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<PrismSpeed>(this.prismSpeed, writer);
            }
            catch (Exception )
            {
                throw;
            }
        }

        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                // Reads the enum written by ToBinaryStream; count is not used.
                this.prismSpeed = (PrismSpeed) CalrivoSerializeRoot.ReadEnum<PrismSpeed>(reader);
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

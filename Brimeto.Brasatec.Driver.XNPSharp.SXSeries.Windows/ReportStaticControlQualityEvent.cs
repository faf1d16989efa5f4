namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    /// <summary>
    /// Event with function code 7 on interface 0x11 whose body is one StaticControlQuality enum value.
    /// </summary>
    [DeviceEvent]
    internal class ReportStaticControlQualityEvent : DeviceEventFromServer<ReportStaticControlQualityEvent>
    {
        private StaticControlQuality quality;
        public const byte FunctionCode = 7;

        public ReportStaticControlQualityEvent()
        {
            // The default quality is StaticControlQuality.a, so a default-built event always holds a defined member.
            this.quality = StaticControlQuality.a;
        }

        public ReportStaticControlQualityEvent(StaticControlQuality quality)
        {
            this.quality = quality;
        }

        public StaticControlQuality Quality
        {
            get
            {
                return this.quality;
            }
            set
            {
                this.quality = value;
            }
        }

        public override byte Func_Id
        {
            get
            {
                return FunctionCode;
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

        public override string Func_Name
        {
            get
            {
                return "ReportStaticControlQuality";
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
        /// The enum goes through CalrivoSerializeRoot.WriteEnum, so its width on the wire is set there
        /// and not by the C# enum type.
        /// </summary>
        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                CalrivoSerializeRoot.WriteEnum<StaticControlQuality>(this.quality, writer);
            }
            catch (Exception )
            {
                throw;
            }
        }

        /// <summary>
        /// Uses ReadEnum to match WriteEnum, which keeps the width the same in both directions;
        /// count is not used.
        /// </summary>
        public override void ParseBinaryStream(BinaryReader reader, int count)
        {
            try
            {
                this.quality = (StaticControlQuality) CalrivoSerializeRoot.ReadEnum<StaticControlQuality>(reader);
                base.Parsed = ParsedStatus.Complete;
            }
            catch (Exception )
            {
                // The failure is recorded on the message and the exception is rethrown so it still
                // reaches the caller.
                base.Parsed = ParsedStatus.Failed;
                throw;
            }
        }
    }
}

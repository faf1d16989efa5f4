/*
 * Builds and decodes a request on interface 0x11 with function code 6 whose body is a single TU32,
 * Interval. The value is written through its DeviceValueType form and read back with
 * Globals.UnPack<TU32>. Parsed is Complete after a successful read, and Failed before any
 * exception is rethrown. StopMeasureTemperatureRequest, code 7, has no body, and
 * ReportTemperatureEvent, also code 6, carries a TD32 reading instead.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StartMeasureTemperatureRequest : DeviceRequest<StartMeasureTemperatureRequest>
    {
        /// <summary>
        /// Sent as it is, since this class enforces no range or unit.
        /// </summary>
        private TU32 interval;
        public const byte FunctionCode = 6;

        public StartMeasureTemperatureRequest()
        {
            // Interval gets a value here, so a default-built request can be serialized.
            this.interval = new TU32();
        }

        public StartMeasureTemperatureRequest(TU32 interval)
        {
            this.interval = interval;
        }

        public TU32 Interval
        {
            get
            {
                return this.interval;
            }
            set
            {
                this.interval = value;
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
                return "StartMeasureTemperature";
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

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                ((DeviceValueType)this.interval).ToBinaryStream(writer);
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
                // Must stay in step with ToBinaryStream: one TU32 and nothing else.
                Globals.UnPack<TU32>(reader, out this.interval);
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

/*
 * Carries an event on interface 0x11 with function code 6 whose body is a single TD32, the
 * Temperature property. ToBinaryStream writes it through its DeviceValueType form, and
 * ParseBinaryStream reads it back with Globals.UnPack<TD32>. Parsed is set to Complete on success,
 * or to Failed before any exception is rethrown.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [DeviceEvent]
    internal class ReportTemperatureEvent : DeviceEventFromServer<ReportTemperatureEvent>
    {
        private TD32 temperature;
        /// <summary>
        /// The number 6 also appears on StartMeasureTemperatureRequest and its response, whose body
        /// is a TU32 interval rather than a TD32 reading.
        /// </summary>
        public const byte FunctionCode = 6;

        public ReportTemperatureEvent()
        {
            // Temperature gets a value here before a parse fills it in.
            this.temperature = new TD32();
        }

        public ReportTemperatureEvent(TD32 temperature)
        {
            this.temperature = temperature;
        }

        public TD32 Temperature
        {
            get
            {
                return this.temperature;
            }
            set
            {
                this.temperature = value;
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
                return "ReportTemperature";
            }
        }

        public override byte Func_InterfaceId
        {
            get
            {
                return 0x11;
            }
        }

        public override void ToBinaryStream(BinaryWriter writer)
        {
            try
            {
                ((DeviceValueType)this.temperature).ToBinaryStream(writer);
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
                // Must stay in step with ToBinaryStream. Both sides handle exactly one TD32 with
                // nothing before or after it.
                Globals.UnPack<TD32>(reader, out this.temperature);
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

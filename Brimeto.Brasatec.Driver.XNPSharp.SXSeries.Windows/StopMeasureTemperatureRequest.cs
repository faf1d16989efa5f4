/*
 * Carries a request on interface 0x11 with function code 7 and an empty body. Unlike
 * StartMeasureTemperatureRequest, it sends no Interval value. Serializing writes nothing, and
 * parsing only sets Parsed to Complete.
 */
namespace DeviceMessages
{
    using System;
    using System.ComponentModel;
    using System.IO;
    using Brimeto.Types;
    using Brimeto.Types.Devices;

    [Request]
    internal class StopMeasureTemperatureRequest : DeviceRequest<StopMeasureTemperatureRequest>
    {
        /// <summary>
        /// The number 7 also appears on ReportStaticControlQualityEvent and on
        /// StopMeasureTemperatureResponse.
        /// </summary>
        public const byte FunctionCode = 7;

        public StopMeasureTemperatureRequest()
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
                return "StopMeasureTemperature";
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

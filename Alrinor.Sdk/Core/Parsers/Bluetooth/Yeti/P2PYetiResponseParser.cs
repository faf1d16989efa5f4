/*
 * Decodes the Yeti IMU point-to-point orientation field into a P2PYetiResponse. Pitch and roll are
 * read as floats at offsets 0 and 4 and wrapped as Deg360 angles. Their converted values are
 * passed on as floats. Two 2-byte values at offsets 8 and 10 follow them unchanged.
 */
using System.Linq;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti
{
    /// <summary>
    /// Gets fields from raw message sequence and parses such data
    /// <see cref="BluetoothResponseParserBase{TResponse}" />
    /// </summary>
    internal class P2PYetiResponseParser : BluetoothResponseParserBase<P2PYetiResponse>
    {
        public P2PYetiResponseParser()
        {
            Fields = new System.Collections.Generic.List<string> { "IMU_P2P" };
        }

        protected override P2PYetiResponse Result(string rawData)
        {
            var imuP2POrientationBasicMeasurementsBytes = GetBytes("IMU_P2P");
            // ConvertedValue comes from wrapping the raw float in MeasuredAngleValue, and the
            // float cast below matches the response's parameter type.
            var pitch = new MeasuredAngleValue(
                GetFloatValue(imuP2POrientationBasicMeasurementsBytes.Skip(0).Take(4).ToArray()), AngleUnitEnum.Deg360);

            var roll = new MeasuredAngleValue(
                GetFloatValue(imuP2POrientationBasicMeasurementsBytes.Skip(4).Take(4).ToArray()), AngleUnitEnum.Deg360);

            var result = new P2PYetiResponse(rawData, (float)pitch.ConvertedValue, (float)roll.ConvertedValue,
                                             GetShortValue(imuP2POrientationBasicMeasurementsBytes.Skip(8).Take(2).ToArray()),
                                             GetShortValue(imuP2POrientationBasicMeasurementsBytes.Skip(10).Take(2).ToArray()));

            return result;
        }
    }
}

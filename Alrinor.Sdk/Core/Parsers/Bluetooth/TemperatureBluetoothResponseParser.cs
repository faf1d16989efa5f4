/*
 * Reads a temperature from the TH_TEMPERATUREMEASUREMENT key, which is also the only field that
 * makes a reply match in the base check.
 */
using System.Linq;
using Alrinor.Sdk.Common.Public.Communication.Response.Measure;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal class TemperatureBluetoothResponseParser : BluetoothResponseParserBase<TemperatureBluetoothResponse>
    {
        public TemperatureBluetoothResponseParser()
        {
            Fields = new System.Collections.Generic.List<string>{"TH_TEMPERATUREMEASUREMENT"};
        }

        protected override TemperatureBluetoothResponse Result(string rawData)
        {
            var value = GetBytes("TH_TEMPERATUREMEASUREMENT");

            var result = new TemperatureBluetoothResponse(rawData,
                new TemperatureValue(GetFloatValue(value.Skip(1).Take(4).ToArray())));
            return result;
        }
    }
}

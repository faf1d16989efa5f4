using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Extensions;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="TemperatureWifiResponse"/>.
    /// </summary>
    /// <seealso cref="WifiResponseParserBase&lt;Response.TemperatureWifiResponse&gt;" />
    internal class TemperatureWifiResponseParser : WifiResponseParserBase<TemperatureWifiResponse>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TemperatureWifiResponseParser"/> class.
        /// </summary>
        public TemperatureWifiResponseParser()
        {
            Fields = PrepareFieldList(new Temperature());
        }

        /// <summary>
        /// Method that returns a Temperature response.
        /// </summary>
        /// <param name="rawData">The raw data.</param>
        /// <returns>TemperatureResponse as typeof(T)</returns>
        protected override TemperatureWifiResponse Result(string rawData)
        {
            // The keys are passed in the order 54, 53, 51, 52 to match the TemperatureWifiResponse
            // constructor parameters, not in numeric order.
            var result = new TemperatureWifiResponse(
                rawData,
                GetNumberValue<float>("54").FilterNull(),
                GetNumberValue<float>("53").FilterNull(),
                GetNumberValue<float>("51").FilterNull(),
            GetNumberValue<float>("52").FilterNull());
            return result;
        }
    }
}

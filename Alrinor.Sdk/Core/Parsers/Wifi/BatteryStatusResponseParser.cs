using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Common.Public.Enums;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="BatteryStatusResponse"/>.
    /// </summary>
    /// <seealso cref="Wifi.WifiResponseParserBase&lt;Response.BatteryStatusResponse&gt;" />
    internal class BatteryStatusResponseParser : WifiResponseParserBase<BatteryStatusResponse>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="BatteryStatusResponseParser"/> class.
        /// </summary>
        public BatteryStatusResponseParser()
        {
            Fields = PrepareFieldList(new Battery());
        }

        /// <summary>
        /// Returns the battery status response.
        /// </summary>
        /// <param name="rawData">The raw data.</param>
        /// <returns>Battery status response</returns>
        protected override BatteryStatusResponse Result(string rawData)
        {
            // Keys "55" and "56" are read as a float and a BatteryStatusEnum respectively.
            var result = new BatteryStatusResponse(rawData,
                GetNumberValue<float>("55"),
                GetEnumValue<BatteryStatusEnum>("56"));
            return result;
        }
    }
}

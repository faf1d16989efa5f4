using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Extensions;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="DeviceInfoResponse"/>.
    /// </summary>
    /// <seealso cref="WifiResponseParserBase{Response.DeviceInfoResponse}" />
    internal class DeviceInfoResponseParser : WifiResponseParserBase<DeviceInfoResponse>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="DeviceInfoResponseParser"/> class.
        /// </summary>
        public DeviceInfoResponseParser()
        {
            Fields = PrepareFieldList(new DeviceInfo());
        }

        /// <summary>
        /// Prepare device info from the passed data.
        /// </summary>
        /// <param name="rawData">The raw data.</param>
        /// <returns>Device info instance</returns>
        protected override DeviceInfoResponse Result(string rawData)
        {
            // The constructor arguments are positional, so the key order here must match the
            // DeviceInfoResponse parameter order; each value passes through FilterNull before
            // being stored.
            var result = new DeviceInfoResponse(rawData,
                GetStringValue("1").FilterNull(),
                GetStringValue("12").FilterNull(),
                GetNumberValue<int>("13").FilterNull(),
                GetStringValue("16").FilterNull(),
                GetStringValue("17").FilterNull(),
                GetStringValue("99").FilterNull(),
                GetStringValue("100").FilterNull(),
                GetNumberValue<int>("102").FilterNull(),
                GetNumberValue<int>("103").FilterNull(),
                GetNumberValue<float>("1033").FilterNull(),
                GetNumberValue<float>("3012").FilterNull(),
                GetNumberValue<float>("3013").FilterNull(),
                GetStringValue("105").FilterNull(),
                GetStringValue("19").FilterNull(),
                GetNumberValue<float>("2100").FilterNull());
            return result;
        }
    }
}

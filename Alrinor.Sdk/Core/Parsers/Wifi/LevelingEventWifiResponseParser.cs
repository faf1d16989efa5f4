using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="LevelingEventWifiResponse"/>.
    /// </summary>
    /// <seealso cref="WifiResponseParserBase&lt;Response.LevelingEventWifiResponse&gt;" />
    internal class LevelingEventWifiResponseParser : WifiResponseParserBase<LevelingEventWifiResponse>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="LevelingEventWifiResponseParser"/> class.
        /// </summary>
        public LevelingEventWifiResponseParser()
        {
            Fields = new List<string>
            {
                "EvLev"
            };
        }

        /// <summary>
        /// Method that returns LevelingEventWifiResponse
        /// </summary>
        /// <param name="rawResponse">The raw response.</param>
        /// <returns>LevelingEventWifiResponse as typeof(T)</returns>
        protected override LevelingEventWifiResponse Result(string rawResponse)
        {
            var result = new LevelingEventWifiResponse(rawResponse);
            return result;
        }
    }
}

using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="PlainResponse"/>
    /// </summary>
    /// <seealso cref="WifiResponseParserBase&lt;Response.IResponse&gt;" />
    internal class PlainWifiResponseParser : WifiResponseParserBase<IResponse>
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="PlainWifiResponseParser"/> class.
        /// </summary>
        public PlainWifiResponseParser()
        {
            NoFields = true;
        }

        /// <summary>
        /// Method that returns the plain response.
        /// </summary>
        /// <param name="rawResponse">The raw response.</param>
        /// <returns>IResponse</returns>
        protected override IResponse Result(string rawResponse)
        {
            var result = new PlainResponse(rawResponse);
            return result;
        }
    }
}

using System.Text.RegularExpressions;
using Alrinor.Sdk.Core.Extensions;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Wifi
{
    /// <summary>
    /// Parser for <see cref="ErrorResponse"/>
    /// </summary>
    /// <seealso cref="WifiResponseParserBase&lt;Response.ErrorResponse&gt;" />
    internal class ErrorWifiResponseParser : WifiResponseParserBase<ErrorResponse>
    {
        private readonly IErrorMessageDictionary _errorMessageDictionary;
        /// <summary>
        /// These fields are set during TryParse and read by Result, so one instance must not parse
        /// two replies at the same time.
        /// </summary>
        private string _errorMessage;
        private string _errorMessageNumber;

        /// <summary>
        /// Initializes a new instance of the <see cref="ErrorWifiResponseParser"/> class.
        /// </summary>
        public ErrorWifiResponseParser(IErrorMessageDictionary errorMessageDictionary)
        {
            _errorMessageDictionary = errorMessageDictionary;
        }

        /// <summary>
        /// Try to parse the specified response to error wifi response.
        /// </summary>
        /// <param name="rawResponse">The raw response.</param>
        /// <param name="result">The result - OUT parameter. Expected type IErrorResponse.</param>
        /// <returns>True when command was recognized</returns>
        public override bool TryParse(IRawResponse rawResponse, out IResponse result, Common.Internal.Communication.Response.ResponseContext context)
        {
            // Non-Wi-Fi responses, or data that does not match the error pattern, return false
            // with a null result so another parser can try.
            result = null;
            var wifi = rawResponse as WifiRawResponse;
            if (wifi == null)
            {
                return false;
            }
            var data = wifi.Data;
            // Whitespace is removed before matching, so the pattern and the stored raw data are
            // both whitespace-free.
            var dataAsStr = data.ToUtf8String().RemoveWhiteChars();
            var regex = new Regex(Errors.RegexPattern);
            const string replacement = "${errorNumber}";
            var match = regex.Match(dataAsStr);
            if (match.Success)
            {
                // The named group "errorNumber" from the match is extracted, then normalized with
                // ToErrorKey so it lines up with the keys built by PrepareErrors.
                _errorMessageNumber = regex.Match(match.Value).Result(replacement);
            }
            else
            {
                return false;
            }

            _errorMessage = _errorMessageDictionary.GetExceptionMessage(_errorMessageNumber.ToErrorKey());
            Logger.Warn("deviceException({0}) rawData:{1})", _errorMessage, dataAsStr);
            result = Result(dataAsStr);
            return true;
        }

        /// <summary>
        /// Prepare error response
        /// </summary>
        /// <param name="rawData">The raw data.</param>
        /// <returns>error response</returns>
        protected override ErrorResponse Result(string rawData)
        {
            var result = new ErrorResponse(rawData, _errorMessageNumber, _errorMessage);
            return result;
        }
    }
}

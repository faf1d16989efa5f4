/*
 * Recognises a Bluetooth error reply. The first value whose ASCII text matches the shared error
 * pattern supplies an error number, which is mapped to a message and returned in an ErrorResponse.
 * Unlike the base, it does not look at Fields or store the context.
 */
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Extensions;
using Newtonsoft.Json;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal class ErrorBluetoothResponseParser : BluetoothResponseParserBase<ErrorResponse>
    {
        private readonly IErrorMessageDictionary _errorMessageDictionary;

        private string _errorMessage;

        private string _errorMessageNumber;

        public ErrorBluetoothResponseParser(IErrorMessageDictionary errorMessageDictionary)
        {
            _errorMessageDictionary = errorMessageDictionary;
        }

        public override bool TryParse(IRawResponse rawResponse, out IResponse result, ResponseContext context)
        {
            result = null;
            var success = PrepareData(rawResponse, out var raw);
            if (!success)
                return false;

            var regex = new Regex(Errors.RegexPattern);
            // Passed to Match.Result, this substitution yields the text captured by the pattern's
            // errorNumber group.
            const string regexErrorNumberNamedGroup = "${errorNumber}";
            var errorNumberKeyValuePairData =
                raw.KeyByteData.FirstOrDefault(d => regex.IsMatch(Encoding.ASCII.GetString(d.Value)));

            if (errorNumberKeyValuePairData.Key != null)
            {
                _errorMessageNumber = regex
                            .Match(Encoding.ASCII.GetString(errorNumberKeyValuePairData.Value))
                            .Result(regexErrorNumberNamedGroup);

                // Both fields are instance state read by Result, so they must be set before Result
                // is called; each successful parse overwrites them.
                _errorMessage = _errorMessageDictionary.GetExceptionMessage(_errorMessageNumber.ToErrorKey());
            }
            else
            {
                // With no matching value this is not an error reply, so returning false lets other
                // parsers try it.
                return false;
            }

            // The raw text is a JSON array of every decoded value, such as ["abc","def"], not the
            // colon-joined form the base builds.
            var json = JsonConvert.SerializeObject(raw.KeyByteData.Select(d => Encoding.ASCII.GetString(d.Value)));

            result = Result(json);

            return true;
        }

        protected override ErrorResponse Result(string rawData)
        {
            var result = new ErrorResponse(rawData, _errorMessageNumber, _errorMessage);
            return result;
        }
    }
}

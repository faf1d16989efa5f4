/*
 * Accepts any Bluetooth reply whose data map is present, because NoFields skips the key check, and
 * wraps the base's colon-joined ASCII text in a PlainResponse.
 */
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal class PlainResponseParser : BluetoothResponseParserBase<IResponse>
    {
        public PlainResponseParser()
        {
            NoFields = true;
        }

        protected override IResponse Result(string rawData)
        {
            IResponse result = new PlainResponse(rawData);
            return result;
        }
    }
}

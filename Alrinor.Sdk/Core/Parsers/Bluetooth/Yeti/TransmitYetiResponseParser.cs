/*
 * Turns the Yeti transmit field into a TransmitYetiResponse that holds text. The bytes are decoded
 * as ASCII, white characters are removed, and the result goes through FilterNull before it is
 * logged and stored.
 */
using System.Text;
using Alrinor.Sdk.Core.Extensions;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti
{
    /// <summary>
    /// Gets fields from raw message sequence and parses such data
    /// <see cref="BluetoothResponseParserBase{TResponse}" />
    /// </summary>
    internal class TransmitYetiResponseParser : BluetoothResponseParserBase<TransmitYetiResponse>
    {
        public TransmitYetiResponseParser()
        {
            Fields = new System.Collections.Generic.List<string> { "IMU_DISTOCOM_TRANSMIT" };
        }

        protected override TransmitYetiResponse Result(string rawData)
        {
            // ASCII decoding turns every byte above 127 into '?', so non-ASCII content does not
            // reach the value.
            var filteredTransmitValue = Encoding.ASCII.GetString(GetBytes("IMU_DISTOCOM_TRANSMIT"))
                                                                .RemoveWhiteChars()
                                                                .FilterNull();
            
            // Logging the raw data next to the parsed value at trace level lets a wrong parse be
            // traced back to its input.
            Logger.Trace($"{nameof(TransmitYetiResponse)} raw response: {rawData}, parsed as {filteredTransmitValue}");

            var result = new TransmitYetiResponse(rawData, filteredTransmitValue);

            return result;
        }
    }
}

/*
 * Reads the IMU_DISTOCOM_EVENT key as ASCII text and returns it, after RemoveWhiteChars and
 * FilterNull, in an EventYetiResponse.
 */
using System.Collections.Generic;
using System.Text;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Extensions;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti
{
    internal class EventYetiResponseParser : BluetoothResponseParserBase<EventYetiResponse>
    {
        public EventYetiResponseParser()
        {
            Fields = new List<string>{ "IMU_DISTOCOM_EVENT" };
        }

        protected override EventYetiResponse Result(string rawData)
        {
            // Through TryParse the key is always present here, since it is the only entry in
            // Fields and the base checks for it first.
            var value = Encoding.ASCII.GetString(GetBytes("IMU_DISTOCOM_EVENT")).RemoveWhiteChars().FilterNull();
            var result = new EventYetiResponse(rawData, value);
            return result;
        }
    }
}

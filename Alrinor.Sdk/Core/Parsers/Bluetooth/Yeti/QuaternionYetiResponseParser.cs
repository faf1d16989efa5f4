/*
 * Decodes the Yeti IMU quaternion field into a QuaternionYetiResponse. Four floats are read at
 * byte offsets 0, 4, 8 and 12, followed by a short value read from offset 16.
 */
using System.Linq;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth.Yeti
{
    /// <summary>
    /// Gets fields from raw message sequence and parses such data
    /// <see cref="BluetoothResponseParserBase{TResponse}" />
    /// </summary>
    internal class QuaternionYetiResponseParser : BluetoothResponseParserBase<QuaternionYetiResponse>
    {
        public QuaternionYetiResponseParser()
        {
            Fields = new System.Collections.Generic.List<string> { "IMU_QUATERNION" };
        }

        protected override QuaternionYetiResponse Result(string rawData)
        {
            var imuQuaternionBytes = GetBytes("IMU_QUATERNION");

            // The four floats are passed in the order they appear in the field, so reordering
            // these arguments would assign the components to the wrong places.
            var result = new QuaternionYetiResponse(rawData, GetFloatValue(imuQuaternionBytes.Skip(0).Take(4).ToArray()),
                                        GetFloatValue(imuQuaternionBytes.Skip(4).Take(4).ToArray()),
                                        GetFloatValue(imuQuaternionBytes.Skip(8).Take(4).ToArray()),
                                        GetFloatValue(imuQuaternionBytes.Skip(12).Take(4).ToArray()),
                                        GetShortValue(imuQuaternionBytes.Skip(16).Take(4).ToArray()));

            return result;
        }
    }
}

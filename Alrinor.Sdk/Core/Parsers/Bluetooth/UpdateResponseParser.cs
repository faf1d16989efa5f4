/*
 * Maps firmware update replies, matched on the public string fields of Update, to an
 * UpdateResponse built from one read per key.
 */
using Alrinor.Sdk.Common.Internal.ParsersConstants;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;

namespace Alrinor.Sdk.Core.Parsers.Bluetooth
{
    internal class UpdateResponseParser : BluetoothResponseParserBase<UpdateResponse>
    {
        public UpdateResponseParser()
        {
            Fields = PrepareFieldList(new Update());
        }

        protected override UpdateResponse Result(string rawData)
        {
            // Each missing key falls back on its own: the block size to "-9999", each success flag
            // to false and the update mode to -1, so a reply may carry only some of them.
            var result = new UpdateResponse(rawData,
                GetStringValue("UPDATE_BLOCKSIZE"),
                GetBoolValue("UPDATE_SET_FLAG_SUCCESSFUL"),
                GetBoolValue("UPDATE_WRITE_SUCCESSFUL"),
                GetBoolValue("UPDATE_CHECKSUM_SUCCESSFUL"),
                GetBoolValue("UPDATE_ACTIVATE_SUCCESSFUL"),
                GetBoolValue("UPDATE_RESETDEVICE_SUCCESSFUL"),
                GetIntValue("IS_UPDATE_MODE")
            );

            return result;
        }
    }
}

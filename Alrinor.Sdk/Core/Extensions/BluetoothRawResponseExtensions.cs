/*
 * Turns a Bluetooth response holding several keyed byte arrays into a lazy sequence of responses,
 * each wrapping exactly one key and its bytes.
 */
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using System.Collections.Generic;
using System.Linq;


namespace Alrinor.Sdk.Core.Extensions
{
    internal static class BluetoothRawResponseExtensions
    {
        internal static IEnumerable<IRawResponse> Split(this BluetoothRawResponse btResponse)
        { 
            var result = btResponse.KeyByteData.Select(kv => new BluetoothRawResponse(new Dictionary<string, byte[]>() { { kv.Key, kv.Value } }));
            return result;
        }

    }
}

/*
 * Narrows GATT characteristics to those that can push values to the client. The filter is lazy,
 * runs on each enumeration, and keeps a characteristic if its properties carry the Indicate flag,
 * the Notify flag, or both.
 */
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using System.Collections.Generic;
using System.Linq;

namespace Alrinor.Sdk.Core.Extensions
{
    internal static class GattCharacteristicExtensions
    {
        internal static IEnumerable<IGattCharacteristic> FilterNotifyAndIndicate(
            this IEnumerable<IGattCharacteristic> characteristics)
        {
            var result = characteristics.Where(c =>
                c.CharacteristicProperties.HasFlag(GattCharacteristicProperties.Indicate) ||
                c.CharacteristicProperties.HasFlag(GattCharacteristicProperties.Notify));
            return result;
        }
    }
}

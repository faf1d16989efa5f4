using System;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    partial class GattCharacteristicWrapper
    {
        private void RemoveValueChangedEventHandler(EventHandler<GattCharacteristicValueChangedEventArgs> value)
        {
            if (_typedEventHandlerHelper.Remove(value, out var handler))
            {
                _characteristic.ValueChanged -= handler;
            }
        }
    }
}

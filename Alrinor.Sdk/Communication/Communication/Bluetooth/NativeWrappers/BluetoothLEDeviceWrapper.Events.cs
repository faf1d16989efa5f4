using System;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal sealed partial class BluetoothLEDeviceWrapper
    {
        private void RemoveConnectionStatusChangedEventHandler(EventHandler<ConnectionStateChangedEventArgs> value)
        {
            if (_typedEventHandlerHelper.Remove(value, out var handler))
            {
                _device.ConnectionStatusChanged -= handler;
            }
        }
    }
}

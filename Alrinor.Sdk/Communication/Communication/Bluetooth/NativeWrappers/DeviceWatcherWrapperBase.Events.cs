using System;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal abstract partial class DeviceWatcherWrapperBase
    {
        private void RemoveAddedEventHandler(EventHandler<DeviceWatcherAddedEventArgs> value)
        {
            if (AddedHandlerHelper.Remove(value, out var handler))
            {
                _deviceWatcher.Added -= handler;
            }
        }

        private void RemoveUpdatedEventHandler(EventHandler<DeviceWatcherUpdatedEventArgs> value)
        {
            if (_updatedHandlerHelper.Remove(value, out var handler))
            {
                _deviceWatcher.Updated -= handler;
            }
        }

        private void RemoveEnumerationCompletedEventHandler(EventHandler<object> value)
        {
            if (_enumerationCompletedHandlerHelper.Remove(value, out var handler))
            {
                _deviceWatcher.EnumerationCompleted -= handler;
            }
        }

        private void RemoveStoppedEventHandler(EventHandler<object> value)
        {
            if (_stoppedHandlerHelper.Remove(value, out var handler))
            {
                _deviceWatcher.Stopped -= handler;
            }
        }

        private void RemoveRemovedEventHandler(EventHandler<DeviceWatcherRemovedEventArgs> value)
        {
            if (_removedHandlerHelper.Remove(value, out var handler))
            {
                _deviceWatcher.Removed -= handler;
            }
        }
    }
}

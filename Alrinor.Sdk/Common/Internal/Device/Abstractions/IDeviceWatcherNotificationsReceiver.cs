namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    /// <summary>
    /// Is told when the device watcher sees a device come or go.
    /// </summary>
    internal interface IDeviceWatcherNotificationsReceiver
    {
        void OnDeviceWatcherAdded();

        void OnDeviceWatcherRemoved();
    }
}

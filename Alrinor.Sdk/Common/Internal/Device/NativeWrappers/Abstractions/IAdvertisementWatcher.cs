namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System;
    using EventArgs;

    /// <summary>
    /// Watches Bluetooth LE advertisements for devices that the device watcher does not list.
    /// </summary>
    internal interface IAdvertisementWatcher
    {
        event EventHandler<DeviceWatcherAddedEventArgs> Added;

        void Start();

        void Stop();
    }
}

namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System;
    using System.Threading.Tasks;
    using Enums;
    using EventArgs;

    /// <summary>
    /// Watches the operating system's list of Bluetooth devices.
    /// </summary>
    internal interface IDeviceWatcher
    {
        event EventHandler<DeviceWatcherAddedEventArgs> Added;

        event EventHandler<DeviceWatcherRemovedEventArgs> Removed;

        event EventHandler<object> EnumerationCompleted;

        DeviceWatcherStatus Status { get; }

        Task Start();

        void Stop();
    }
}

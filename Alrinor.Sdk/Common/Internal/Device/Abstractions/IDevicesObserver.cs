namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    using System;
    using System.Collections.Generic;
    using Public;
    using Public.Device;
    using Public.Device.EventArgs;

    /// <summary>
    /// Discovers the devices of one kind of connection.
    /// </summary>
    internal interface IDevicesObserver : IAsyncDisposable
    {
        event EventHandler<DeviceDiscoveryErrorEventArgs> Error;

        IEnumerable<IDeviceInfo> AvailableDevices { get; }

        void Observe();

        void StopObserving();
    }
}

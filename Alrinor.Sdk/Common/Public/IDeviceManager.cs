namespace Alrinor.Sdk.Common.Public
{
    using System.Collections.Generic;
    using System.Runtime.InteropServices;
    using Device;
    using Device.EventArgs;

    /// <summary>
    /// Device discovery and monitoring for possible connections.
    /// </summary>
    [ComVisible(true)]
    public interface IDeviceManager : IAsyncDisposable
    {
        /// <summary>
        /// Gets available device list, which can be connected to.
        /// </summary>
        IEnumerable<IDeviceInfo> AvailableDevices { get; }

        /// <summary>
        /// Gets value indicating whether or not Bluetooth interface is available.
        /// </summary>
        bool IsBluetoothAvailable { get; }

        /// <summary>
        /// Gets value indicating whether or not Wifi interface is available.
        /// </summary>
        bool IsWifiAvailable { get; }

        /// <summary>
        /// Start scan for availble ereaders on accesspoint and bluetooth.
        /// </summary>
        void StartScanning();

        /// <summary>
        /// Stop scan for availble ereaders on accesspoint.
        /// </summary>
        void StopScanning();

        /// <summary>
        ///  Event that will be triggered, when we got error while discover device.
        /// </summary>
        event System.EventHandler<DeviceDiscoveryErrorEventArgs> DiscoveryError;

        /// <summary>
        /// Event that will be triggered, when list of available ereaders on accesspoint and bluetooth changed.
        /// </summary>
        event System.EventHandler<AvailableDeviceListUpdatedEventArgs> AvailableDeviceListUpdated;

        /// <summary>
        /// Triggered if interface state changed (e.g. Bluetooth or Wifi interface).
        /// </summary>
        event System.EventHandler<InterfaceStateChangedArgs> InterfaceStateChanged;
    }
}

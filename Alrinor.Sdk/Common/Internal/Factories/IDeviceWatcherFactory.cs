namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Device;
    using Device.NativeWrappers.Abstractions;
    using Discovery.Abstractions;
    using Windows.Devices.Bluetooth.Advertisement;
    using Windows.Devices.Enumeration;

    /// <summary>
    /// Interface for <see cref="DeviceWatcher"/> factory.
    /// </summary>
    internal interface IDeviceWatcherFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IDeviceWatcher"/>.
        /// </summary>
        /// <param name="filter">Device filter.</param>
        /// <returns>New instance of <see cref="IDeviceWatcher"/>.</returns>
        IDeviceWatcher CreateWatcher(string filter, string name);

        /// <summary>
        /// Creates instance of <see cref="IDeviceWatcher"/>.
        /// </summary>
        /// <returns>New instance of <see cref="IDeviceWatcher"/>.</returns>
        IDeviceWatcher CreateSingleDeviceWatcher(IBluetoothLEDevice device);

        /// <summary>
        /// Creates instance of <see cref="IAdvertisementWatcher"/>.
        /// </summary>
        /// <returns>New instance of <see cref="IAdvertisementWatcher"/>.</returns>
        IAdvertisementWatcher CreateAdvertisementWatcher();
    }
}

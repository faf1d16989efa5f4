namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Communication.Response;
    using Public.Communication.Response.Response;
    using Public.Device;

    /// <summary>
    /// Generic interface for <see cref="IDevice"/> factory.
    /// </summary>
    internal interface IDeviceFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IDevice"/>.
        /// </summary>
        /// <param name="deviceInfo">Device discription.</param>
        /// <returns>New instance of <see cref="IDevice"/>.</returns>
        IDevice Create(IDeviceInfo deviceInfo);
        
        /// <summary>
        /// Creates instance of <see cref="IDeviceInfo"/>.
        /// </summary>
        /// <param name="id">The identifier.</param>
        /// <param name="name">The name.</param>
        /// <returns>
        /// New instance of <see cref="IDeviceInfo"/>.
        /// </returns>
        IDeviceInfo CreateBluetooth(string id, string name);

        /// <summary>
        /// Creates the hotspot.
        /// </summary>
        /// <param name="ssid">The SSID.</param>
        /// <returns>
        /// New instance of <see cref="IDeviceInfo"/>.
        /// </returns>
        IDeviceInfo CreateHotspot(string ssid);

        /// <summary>
        /// Creates instance of <see cref="IDeviceInfo"/> from <see cref="DeviceInfoResponse"/>.
        /// </summary>
        /// <param name="deviceInfoResponse">The device information response.</param>
        /// <returns>New instance of <see cref="IDeviceInfo"/>.</returns>
        IDeviceInfo CreateAccessPoint(DeviceInfoResponse deviceInfoResponse);
    }
}

namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Communication;
    using Discovery.Abstractions;
    using Public.Device;

    /// <summary>
    /// Interface for BluetoothDeviceChannel factory.
    /// </summary>
    internal interface IBluetoothDeviceChannelFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IDeviceChannel"/>.
        /// </summary>
        /// <param name="deviceInfo">A device info.</param>
        /// <param name="availabilityService">Indicator whether or not given connection type is available.</param>
        /// <returns>New instance of <see cref="IDeviceChannel"/>.</returns>
        IDeviceChannel Create(IDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService);
    }
}

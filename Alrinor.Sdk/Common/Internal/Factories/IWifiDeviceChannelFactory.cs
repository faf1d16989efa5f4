namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Communication;
    using Device.Abstractions;
    using Discovery.Abstractions;

    /// <summary>
    /// Interface for WifiDeviceChannel factory.
    /// </summary>
    internal interface IWifiDeviceChannelFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IDeviceChannel"/>.
        /// </summary>
        /// <param name="deviceInfo">A device info.</param>
        /// <param name="availabilityService">Indicator whether or not given connection type is available.</param>
        /// <returns>New instance of <see cref="IDeviceChannel"/>.</returns>
        IDeviceChannel Create(IWifiDeviceInfo deviceInfo, IRadioAvailabilityService availabilityService);
    }
}

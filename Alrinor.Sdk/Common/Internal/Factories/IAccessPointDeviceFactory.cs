namespace Alrinor.Sdk.Common.Internal.Factories
{
    using Device;
    using Discovery.Abstractions;
    using Public.Device;

    /// <summary>
    /// Generic interface for <see cref="IDevice"/> factory.
    /// </summary>
    internal interface IAccessPointDeviceFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IDevice"/>.
        /// </summary>
        /// <param name="pointDeviceInfo">Device discription.</param>
        /// <param name="availabilityService">Indicator whether or not given connection type is available.</param>
        /// <returns>New instance of <see cref="IDevice"/>.</returns>
        IDevice Create(IDeviceInfo pointDeviceInfo, IRadioAvailabilityService availabilityService);
    }
}

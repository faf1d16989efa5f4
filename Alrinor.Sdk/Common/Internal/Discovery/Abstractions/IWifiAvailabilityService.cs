namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    /// <summary>
    /// Availability of the WiFi radio.
    /// </summary>
    internal interface IWifiAvailabilityService : IRadioAvailabilityService
    {
    }
}

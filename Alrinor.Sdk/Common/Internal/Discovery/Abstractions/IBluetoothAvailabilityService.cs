namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    /// <summary>
    /// Availability of the Bluetooth radio.
    /// </summary>
    internal interface IBluetoothAvailabilityService : IRadioAvailabilityService
    {
    }
}

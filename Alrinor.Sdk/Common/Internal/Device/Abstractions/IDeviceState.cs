namespace Alrinor.Sdk.Common.Internal.Device.Abstractions
{
    /// <summary>
    /// Availability state of a discovered Bluetooth device.
    /// </summary>
    internal interface IDeviceState
    {
        bool IsAvailable { get; }

        bool SkipWhenCheckingState { get; }

        void CheckState();
    }
}

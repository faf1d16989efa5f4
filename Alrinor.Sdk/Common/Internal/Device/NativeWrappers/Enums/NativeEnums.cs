namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums
{
    using System;

    // The SDK's own copies of the operating system's Bluetooth LE enums: the wrappers cast the OS
    // values to these, so each member keeps the OS's number.

    internal enum BluetoothCacheMode
    {
        Uncached = 1,
    }

    internal enum BluetoothConnectionStatus
    {
        Disconnected = 0,
        Connected = 1,
    }

    internal enum GattCommunicationStatus
    {
        Success = 0,
        Unreachable = 1,
        AccessDenied = 3,
    }

    [Flags]
    internal enum GattCharacteristicProperties : uint
    {
        Read = 2,
        Notify = 16,
        Indicate = 32,
    }

    internal enum GattClientCharacteristicConfigurationDescriptorValue
    {
        None = 0,
        Notify = 1,
        Indicate = 2,
    }

    internal enum DeviceWatcherStatus
    {
        Created = 0,
        Started = 1,
        EnumerationCompleted = 2,
        Stopping = 3,
        Stopped = 4,
        Aborted = 5,
    }

    internal enum DeviceInformationKind
    {
    }
}

namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums
{
    using System;

    // The SDK's own copies of the operating system's Bluetooth LE enums: the wrappers cast the OS
    // values to these, so each member keeps the OS's number.

    internal enum BluetoothCacheMode
    {
        Cached = 0,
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
        ProtocolError = 2,
        AccessDenied = 3,
    }

    [Flags]
    internal enum GattCharacteristicProperties : uint
    {
        None = 0,
        Broadcast = 1,
        Read = 2,
        WriteWithoutResponse = 4,
        Write = 8,
        Notify = 16,
        Indicate = 32,
        AuthenticatedSignedWrites = 64,
        ExtendedProperties = 128,
        ReliableWrites = 256,
        WritableAuxiliaries = 512,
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
        Unknown = 0,
        DeviceInterface = 1,
        DeviceContainer = 2,
        Device = 3,
        DeviceInterfaceClass = 4,
        AssociationEndpoint = 5,
        AssociationEndpointContainer = 6,
        AssociationEndpointService = 7,
    }
}

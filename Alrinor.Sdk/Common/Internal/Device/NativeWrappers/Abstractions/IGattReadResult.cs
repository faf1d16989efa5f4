namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using Enums;

    internal interface IGattReadResult
    {
        GattCommunicationStatus Status { get; }

        byte[] Value { get; }

        byte? ProtocolError { get; }
    }
}

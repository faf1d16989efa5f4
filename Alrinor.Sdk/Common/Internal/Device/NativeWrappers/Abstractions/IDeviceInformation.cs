namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    internal interface IDeviceInformation
    {
        string Id { get; }

        string Name { get; }
    }
}

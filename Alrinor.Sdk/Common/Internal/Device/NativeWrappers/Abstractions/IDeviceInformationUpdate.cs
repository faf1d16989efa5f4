namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System.Collections.Generic;
    using Enums;

    internal interface IDeviceInformationUpdate
    {
        string Id { get; }

        DeviceInformationKind Kind { get; }

        IReadOnlyDictionary<string, object> Properties { get; }
    }
}

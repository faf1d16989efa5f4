namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System;
    using System.Collections.Generic;
    using System.Threading.Tasks;

    /// <summary>
    /// A GATT service of a device with its known characteristics.
    /// </summary>
    internal interface IGattDeviceService : IDisposable
    {
        IDictionary<string, IGattCharacteristic> Characteristics { get; }

        Task Initialize();
    }
}

namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions
{
    using System;
    using System.Threading.Tasks;
    using Enums;
    using EventArgs;

    /// <summary>
    /// A GATT characteristic, named by the commands file.
    /// </summary>
    internal interface IGattCharacteristic
    {
        event EventHandler<GattCharacteristicValueChangedEventArgs> ValueChanged;

        string Id { get; }

        GattCharacteristicProperties CharacteristicProperties { get; }

        Task<GattCommunicationStatus> WriteValueAsync(byte[] bytes);

        Task<IGattReadResult> ReadValueAsync(BluetoothCacheMode uncached);

        Task WriteCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue value);
    }
}

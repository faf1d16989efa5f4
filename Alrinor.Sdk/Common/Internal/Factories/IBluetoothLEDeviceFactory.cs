namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System.Threading.Tasks;
    using Device.NativeWrappers.Abstractions;
    using Public.Device;

    /// <summary>
    /// Generic interface for <see cref="IDevice"/> factory.
    /// </summary>
    internal interface IBluetoothLEDeviceFactory
    {
        /// <summary>
        /// Creates instance of <see cref="IBluetoothLEDevice"/>.
        /// </summary>
        /// <param name="bluetoothDeviceInfo">Device discription.</param>
        /// <returns>New instance of <see cref="IBluetoothLEDevice"/>.</returns>
        Task<IBluetoothLEDevice> Create(IDeviceInfo bluetoothDeviceInfo);
    }
}

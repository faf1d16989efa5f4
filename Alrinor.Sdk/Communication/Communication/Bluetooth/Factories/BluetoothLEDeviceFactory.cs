/*
 * Opens a Bluetooth LE device by the id taken from an IDeviceInfo. It wraps the device in a
 * BluetoothLEDeviceWrapper that shares this factory's IBluetoothServices, and hands the wrapper
 * back only after the wrapper's asynchronous initialization has finished.
 */
using System;
using System.Threading.Tasks;
using NLog;
using Windows.Devices.Bluetooth;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.Factories
{
    internal class BluetoothLEDeviceFactory : IBluetoothLEDeviceFactory
    {
        private static readonly ILogger Logger = LogManager.GetCurrentClassLogger();
        private readonly IBluetoothServices _bluetoothServices;

        public BluetoothLEDeviceFactory(IBluetoothServices bluetoothServices)
        {
            _bluetoothServices = bluetoothServices;
        }

        /// <summary>
        /// Create a new <see cref="IBluetoothLEDevice"/> instance.
        /// </summary>
        /// <returns>The new created <see cref="IBluetoothLEDevice"/> instance</returns>
        public async Task<IBluetoothLEDevice> Create(IDeviceInfo deviceInfo)
        {
            BluetoothLEDevice device = await BluetoothLEDevice.FromIdAsync(deviceInfo.DeviceId);
            var wrapper = new BluetoothLEDeviceWrapper(device, _bluetoothServices);
            Logger.Debug("Start initializing of device " + deviceInfo.Name);
            // Awaited before returning, so callers never receive a wrapper whose Initialize has
            // not completed. An exception from Initialize propagates out of Create, and the
            // wrapper is then not returned.
            await wrapper.Initialize();
            Logger.Debug("Device " + deviceInfo.Name + " initialized");
            return wrapper;
        }
    }
}

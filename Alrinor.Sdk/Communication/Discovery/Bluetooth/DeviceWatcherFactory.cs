/*
 * Creates the three watcher kinds used in discovery: a device-information watcher over any
 * selector string, one narrowed to a single Bluetooth LE device by its address, and an
 * advertisement watcher. Only the advertisement watcher needs the injected name validator, which
 * the factory holds for that purpose.
 */
using Windows.Devices.Bluetooth;
using Windows.Devices.Bluetooth.Advertisement;
using Windows.Devices.Enumeration;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers;

namespace Alrinor.Sdk.Communication.Discovery.Bluetooth
{
    internal class DeviceWatcherFactory : IDeviceWatcherFactory
    {
        private readonly IDeviceNameValidator _deviceNameValidator;

        public DeviceWatcherFactory(IDeviceNameValidator deviceNameValidator)
        {
            _deviceNameValidator = deviceNameValidator;
        }

        public IDeviceWatcher CreateWatcher(string filter, string name)
        {
            var dw = DeviceInformation.CreateWatcher(filter);
            return new MultipleDeviceWatcherWrapper(dw, name, filter);
        }

        public IDeviceWatcher CreateSingleDeviceWatcher(IBluetoothLEDevice device)
        {
            // The device's address type is cast to the native enum so the selector matches that
            // one address.
            var filter = BluetoothLEDevice.GetDeviceSelectorFromBluetoothAddress(device.BluetoothAddress,
                (BluetoothAddressType) device.BluetoothAddressType);
            // The key follows the name:address shape that AdvertisementWatcher uses, here with the
            // model name instead of the advertised local name.
            var individualName = $"{device.ModelName}:{device.BluetoothAddress}";
            var dw = DeviceInformation.CreateWatcher(filter);
            return new SingleDeviceWatcherWrapper(dw, individualName);
        }

        public IAdvertisementWatcher CreateAdvertisementWatcher()
        {
            // An empty filter lets every advertisement through; narrowing happens later in
            // AdvertisementWatcher's name checks.
            var dw = new BluetoothLEAdvertisementWatcher(new BluetoothLEAdvertisementFilter());
            return new AdvertisementWatcher(dw, _deviceNameValidator);
        }
    }
}

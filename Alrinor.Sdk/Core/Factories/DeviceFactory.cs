/*
 * Creates the device-info objects for the three connection kinds and later turns such an info
 * object into a live device. Each info object is given this factory instance. Create switches on
 * the info's ConnectionType and hands the work to the matching sub-factory. Bluetooth devices get
 * the Bluetooth availability service, and both Wi-Fi kinds get the Wi-Fi availability service.
 */
using System;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Public.Communication.Response.Response;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    ///     Device factory
    /// </summary>
    internal class DeviceFactory : IDeviceFactory
    {
        private readonly IBluetoothDeviceFactory _bluetoothDeviceFactory;
        private readonly IHotspotDeviceFactory _hotspotDeviceFactory;
        private readonly IAccessPointDeviceFactory _accessPointDeviceFactory;
        private readonly IWifiAvailabilityService _wifiAvailabilityService;
        private readonly IBluetoothAvailabilityService _bluetoothAvailabilityService;

        public DeviceFactory(IBluetoothDeviceFactory bluetoothDeviceFactory,
                             IHotspotDeviceFactory hotspotDeviceFactory,
                             IAccessPointDeviceFactory accessPointDeviceFactory,
                             IWifiAvailabilityService wifiAvailabilityService,
                             IBluetoothAvailabilityService bluetoothAvailabilityService)
        {
            _bluetoothDeviceFactory = bluetoothDeviceFactory;
            _hotspotDeviceFactory = hotspotDeviceFactory;
            _accessPointDeviceFactory = accessPointDeviceFactory;
            _wifiAvailabilityService = wifiAvailabilityService;
            _bluetoothAvailabilityService = bluetoothAvailabilityService;
        }

        public IDeviceInfo CreateBluetooth(string deviceId, string name)
        {
            IDeviceInfo deviceInfo = new BluetoothDeviceInfo(this, deviceId, name);

            return deviceInfo;
        }

        public IDeviceInfo CreateHotspot(string ssid)
        {
            // A hotspot is identified only by its SSID. No check is made here;
            // HotspotDeviceFactory.Create is where a blank SSID is rejected.
            var deviceInfo = new HotspotDeviceInfo(this, ssid);
            return deviceInfo;
        }

        public IDeviceInfo CreateAccessPoint(DeviceInfoResponse deviceInfoResponse)
        {
            // Access-point info is built from a whole DeviceInfoResponse, not from separate id and
            // name strings.
            var deviceInfo = new AccessPointDeviceInfo(this, deviceInfoResponse);
            return deviceInfo;
        }

        public IDevice Create(IDeviceInfo deviceInfo)
        {
            // Hotspot and access point share the Wi-Fi availability service but use different
            // factories, so a new ConnectionType needs its own case. Any value not listed ends in
            // ArgumentOutOfRangeException, and its text names the runtime type of the info object.
            switch (deviceInfo.ConnectionType)
            {
                case ConnectionType.Bluetooth:
                    return _bluetoothDeviceFactory.Create(deviceInfo, _bluetoothAvailabilityService);

                case ConnectionType.WifiHotspot:
                    return _hotspotDeviceFactory.Create(deviceInfo, _wifiAvailabilityService);

                case ConnectionType.WifiAccessPoint:
                    return _accessPointDeviceFactory.Create(deviceInfo, _wifiAvailabilityService);

                default:
                    throw new ArgumentOutOfRangeException($"Unrecognized {nameof(IDeviceInfo)} subclass {deviceInfo.GetType().Name}");
            }
        }
    }
}

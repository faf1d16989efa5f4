/*
 * Device info for a device reached through its own Wi-Fi hotspot. The SSID serves as ID and name,
 * and the IP is a fixed constant.
 */
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Core.Communication.DeviceInfo
{
    internal class HotspotDeviceInfo : DeviceInfoBase, IWifiDeviceInfo
    {
        internal HotspotDeviceInfo(IDeviceFactory deviceFactory, string ssid) : base(deviceFactory, ssid, ssid,
          ConnectionType.WifiHotspot)
        {
            Ssid = ssid;
        }

        public string Ssid { get; }

        public string Ip
        {
            // The same constant is returned for every hotspot device, whatever its SSID.
            get { return AlrinorSdkConstants.DefaultDistoIpAddress; }
        }
    }
}

/*
 * Device info for a device reached through a Wi-Fi access point, built from a device info
 * response. The response's software name becomes the DeviceId and its serial number becomes the
 * Name.
 */
using System.Net;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;

namespace Alrinor.Sdk.Core.Communication.DeviceInfo
{
    internal class AccessPointDeviceInfo : DeviceInfoBase, IWifiDeviceInfo
    {
        internal AccessPointDeviceInfo(IDeviceFactory deviceFactory
          , Alrinor.Sdk.Common.Public.Communication.Response.Response.DeviceInfoResponse deviceInfo) : base(deviceFactory, deviceInfo.SoftwareName,
            deviceInfo.SerialNumber, ConnectionType.WifiAccessPoint)
        {
            // IPAddress accepts a 4-byte array, formatted as dotted IPv4, or a 16-byte array,
            // formatted as IPv6; any other length throws.
            Ip = new IPAddress(deviceInfo.Ip.ToIpAddressBytes()).ToString();
        }

        public string Ip { get; }
    }
}

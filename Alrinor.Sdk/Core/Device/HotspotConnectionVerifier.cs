/*
 * Checks, before a connection attempt, that a device can be reached over a hotspot. The device
 * info must be hotspot info, its SSID must be visible through the network provider, and the system
 * must already be joined to that SSID. Each failed check throws, and on success an already
 * completed task is returned at once.
 */
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Wifi;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Device
{
    internal class HotspotConnectionVerifier : IWifiConnectionVerifier
    {
        private readonly INetworkProvider _networkProvider;

        public HotspotConnectionVerifier(INetworkProvider networkProvider)
        {
            _networkProvider = networkProvider;
        }

        public Task VerifyBeforeConnecting(IWifiDeviceInfo deviceInfo)
        {
            var hotspotDeviceInfo = deviceInfo as HotspotDeviceInfo;
            if (hotspotDeviceInfo == null)
            {
                throw new ArgumentException("Invalid device info instance");
            }

            // Visibility is checked before joining, so a network that cannot be seen reports
            // SsidNotAvailable rather than HotspotNotConnected.
            if (!_networkProvider.IsSsidAvailable(hotspotDeviceInfo.Ssid))
            {
                throw new WifiConnectionException(ConnectionError.SsidNotAvailable, hotspotDeviceInfo.Ssid);
            }

            if (!_networkProvider.IsConnectedToSsid(hotspotDeviceInfo.Ssid))
            {
                throw new WifiConnectionException(ConnectionError.HotspotNotConnected, hotspotDeviceInfo.Ssid);
            }

            return Task.CompletedTask;
        }
    }
}

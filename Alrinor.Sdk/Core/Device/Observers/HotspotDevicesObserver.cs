/*
 * Finds Wi-Fi hotspot devices by scanning visible SSIDs and reports whether each one is reachable,
 * filling in the scan and connection-check hooks of WifiDevicesObserverBase. Scan does nothing and
 * CheckConnection returns false whenever the Wi-Fi availability service reports the interface
 * unavailable. Each SSID that passes the name validator is turned into a HotspotDeviceInfo by the
 * factory and passed to OnDeviceAdded, and the base class decides what happens to it.
 */
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Services;
using NLog;

namespace Alrinor.Sdk.Core.Device.Observers
{
    // ReSharper disable once ClassNeverInstantiated.Local
    internal class HotspotDevicesObserver : WifiDevicesObserverBase<HotspotDeviceInfo>
    {
        private readonly INetworkProvider _networkProvider;
        private readonly IDeviceNameValidator _deviceValidator;
        private readonly IWifiAvailabilityService _availabilityService;
        private readonly IDeviceFactory _deviceFactory;
        public HotspotDevicesObserver(
            IDeviceNameValidator deviceValidator, 
            INetworkProvider networkProvider, 
            IWifiAvailabilityService availabilityService,
            IDeviceFactory deviceFactory,
            IAvailableDevicesFilteringService devicesFilteringService) : base(devicesFilteringService)
        {
            _networkProvider = networkProvider;
            _deviceValidator = deviceValidator;
            _availabilityService = availabilityService;
            _deviceFactory = deviceFactory;
        }

        protected override async Task Scan(CancellationToken ct)
        {
            if (!_availabilityService.Available)
            {
                return;
            }
            // The cancellation token is passed to the provider, so stopping can end a scan that is
            // still running.
            var ssIds = await _networkProvider.GetAvailableSsids(ct);
            foreach (var ssid in ssIds)
            {
                SsidFound(ssid);
            }
        }

        private void SsidFound(string ssid)
        {
            // Only BRASATECDs that pass the name validator become hotspot devices; every valid SSID in
            // each scan is handed to OnDeviceAdded.
            if (!_deviceValidator.Validate(ssid))
            {
                return;
            }
            OnDeviceAdded((HotspotDeviceInfo) _deviceFactory.CreateHotspot(ssid));
        }

        protected override Task<bool> CheckConnection(HotspotDeviceInfo deviceInfo)
        {
            if (!_availabilityService.Available)
            {
                return Task.FromResult(false);
            }
            // A device counts as reachable if its SSID is either visible or currently joined, and
            // fails only when both checks fail; for example, a joined network that no longer shows
            // in the scan list still yields true.
            if (!_networkProvider.IsSsidAvailable(deviceInfo.Ssid) && !_networkProvider.IsConnectedToSsid(deviceInfo.Ssid))
            {
                var details = $"Wifi network '{deviceInfo.Ssid}' unavailable";
                Logger.Warn(details);
                return Task.FromResult(false);
            }
            return Task.FromResult(true);
        }
    }
}

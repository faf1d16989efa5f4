/*
 * Specializes the shared radio availability service for Wi-Fi by passing RadioKind.WiFi to the
 * base constructor, and all behavior comes from the base.
 */
namespace Alrinor.Sdk.Communication.Discovery.Wifi
{
    using Common.Internal.Discovery;
    using Common.Internal.Discovery.Abstractions;

    using NLog;

    internal class WifiAvailabilityService : RadioAvailabilityServiceBase, IWifiAvailabilityService
    {
        #region Constructors

        public WifiAvailabilityService() : base(RadioKind.WiFi)
        {
        }

        #endregion
    }
}

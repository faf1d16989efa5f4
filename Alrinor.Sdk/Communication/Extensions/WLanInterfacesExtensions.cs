/*
 * Provides the query steps that NetworkProvider chains over wireless interfaces. They keep
 * connected interfaces, drop those whose connected SSID the device name validator accepts, map the
 * rest to network interfaces, and collect the visible SSIDs from all interfaces. The filters and
 * the mapping are lazy LINQ, so they run only when the final sequence is enumerated.
 */
namespace Alrinor.Sdk.Communication.Extensions
{
    using Common.Internal.Device.Abstractions;
    using Common.Internal.Extensions;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net.NetworkInformation;
    using System.Runtime.CompilerServices;
    using System.Threading;
    using System.Threading.Tasks;
    using Discovery.Wifi;
    using NLog;
    using SimpleWifi.Win32.Interop;

    internal static class WLanInterfacesExtensions
    {
        #region Public Methods and Operators

        internal static IEnumerable<IWlanInterface> FilterConnected(this IEnumerable<IWlanInterface> wlanInterfaces)
        {
            return wlanInterfaces.Where(wli => wli.InterfaceState == WlanInterfaceState.Connected);
        }

        internal static IEnumerable<IWlanInterface> FilterOutConnectedToDistoHotspot(this IEnumerable<IWlanInterface> wlanInterfaces, IDeviceNameValidator deviceNameValidator)
        {
            // Any validator result other than true keeps the interface.
            return wlanInterfaces.Where(wli => deviceNameValidator.Validate(wli.ConnectedNetworkSsid) != true);
        }

        internal static IEnumerable<NetworkInterface> SelectNetworkInterfaces(this IEnumerable<IWlanInterface> wlanInterfaces)
        {
            return wlanInterfaces.Select(wlanInterface => wlanInterface.NetworkInterface);
        }

        internal static async Task<IEnumerable<string>> GetAvailableSsidsOnAllInterfaces(this IEnumerable<IWlanInterface> wlanInterfaces, CancellationToken ct, [CallerMemberName] string className = null)
        {
            var logger = LogManager.GetLogger(className);
            // The list is materialized so the emptiness check and the query share one enumeration.
            var enumerable = wlanInterfaces as IList<IWlanInterface> ?? wlanInterfaces.ToList();
            if (enumerable.Any() != true)
            {
                logger.Error("no wireless network interfaces available");
                // Having no interfaces is logged as an error but returns an empty sequence instead
                // of throwing.
                return Enumerable.Empty<string>();
            }

            // Queries every interface at once and waits for all of them. Duplicate BRASATECDs seen on
            // several interfaces are kept.
            var wlans = await Task.WhenAll(enumerable.Select(wlan => wlan.GetAvailableSsids(ct)));
            // Task.WhenAll keeps the interface order, and a failure on any interface surfaces here
            // as an exception instead of a partial list.
            return wlans.SelectMany(ssids => ssids);
        }

        #endregion
    }
}

/*
 * Abstracts a wireless LAN adapter for discovery. It exposes the adapter's state, its .NET
 * NetworkInterface, a flag-driven list of available networks, a cancellable asynchronous SSID
 * lookup and the SSID it is connected to.
 */
using System.Collections.Generic;
using System.Net.NetworkInformation;
using System.Threading;
using System.Threading.Tasks;
using SimpleWifi.Win32.Interop;

namespace Alrinor.Sdk.Communication.Discovery.Wifi
{
    internal interface IWlanInterface
    {
        WlanInterfaceState InterfaceState { get; }
        NetworkInterface NetworkInterface { get; }
        IEnumerable<WlanAvailableNetwork> GetAvailableNetworkList(int flags);
        Task<IEnumerable<string>> GetAvailableSsids(CancellationToken ct);
        string ConnectedNetworkSsid { get; }
    }
}

// Stand-in for SimpleWifi.Win32 (the library's client over wlanapi.dll): the client lists the machine's
// wireless LAN interfaces, connected while they are up. Listing networks and their profiles needs
// wlanapi's scan, which Linux does not offer, so no network and no profile name is found.
using System.Linq;
using System.Net.NetworkInformation;
using SimpleWifi.Win32.Interop;

namespace SimpleWifi.Win32
{
    public class WlanClient
    {
        public WlanClient()
        {
            Interfaces = NetworkInterface.GetAllNetworkInterfaces()
                .Where(n => n.NetworkInterfaceType == NetworkInterfaceType.Wireless80211)
                .Select(n => new WlanInterface(n)).ToArray();
        }

        public WlanInterface[] Interfaces { get; }
    }

    public class WlanInterface
    {
        internal WlanInterface(NetworkInterface networkInterface)
        {
            NetworkInterface = networkInterface;
            InterfaceState = networkInterface.OperationalStatus == OperationalStatus.Up ? WlanInterfaceState.Connected : WlanInterfaceState.Disconnected;
        }

        public WlanInterfaceState InterfaceState { get; }

        public NetworkInterface NetworkInterface { get; }

        public WlanConnectionAttributes CurrentConnection => new WlanConnectionAttributes { profileName = string.Empty };

        public WlanAvailableNetwork[] GetAvailableNetworkList(WlanGetAvailableNetworkFlags flags)
        {
            return new WlanAvailableNetwork[0];
        }

        public void Scan()
        {
        }
    }
}

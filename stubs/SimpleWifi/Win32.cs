// Stand-in for SimpleWifi.Win32 (the library's client over wlanapi.dll): this machine has no
// wireless LAN interface, so the client lists no interface and no network is ever found.
using System.Net.NetworkInformation;
using SimpleWifi.Win32.Interop;

namespace SimpleWifi.Win32
{
    public class WlanClient
    {
        public WlanClient()
        {
            Interfaces = new WlanInterface[0];
        }

        public WlanInterface[] Interfaces { get; }
    }

    public class WlanInterface
    {
        internal WlanInterface(NetworkInterface networkInterface)
        {
            NetworkInterface = networkInterface;
            InterfaceState = WlanInterfaceState.NotReady;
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

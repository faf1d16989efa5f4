// Stand-in for SimpleWifi.Win32.Interop (the library's wlanapi.dll structures and enums), the
// members that 021 AlrinorSdk reads.
using System;

namespace SimpleWifi.Win32.Interop
{
    public enum WlanInterfaceState
    {
        Connected = 1,
        Disconnected = 4,
    }

    [Flags]
    public enum WlanGetAvailableNetworkFlags
    {
    }

    public struct Dot11Ssid
    {
        public uint SSIDLength;

        public byte[] SSID;
    }

    public struct WlanAvailableNetwork
    {
        public Dot11Ssid dot11Ssid;
    }

    public struct WlanConnectionAttributes
    {
        public string profileName;
    }
}

// Stand-in for SimpleWifi.Win32.Interop (the library's wlanapi.dll structures and enums), the
// members that 021 AlrinorSdk reads.
using System;

namespace SimpleWifi.Win32.Interop
{
    public enum WlanInterfaceState
    {
        NotReady = 0,
        Connected = 1,
        AdHocNetworkFormed = 2,
        Disconnecting = 3,
        Disconnected = 4,
        Associating = 5,
        Discovering = 6,
        Authenticating = 7,
    }

    [Flags]
    public enum WlanGetAvailableNetworkFlags
    {
        IncludeAllAdhocProfiles = 0x00000001,
        IncludeAllManualHiddenProfiles = 0x00000002,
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

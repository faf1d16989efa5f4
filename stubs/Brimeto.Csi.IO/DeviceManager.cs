// Stand-in for Brimeto.Csi.IO (the vendor's device I/O library): Wi-Fi discovery of instruments.
// Discovery needs the operating system's WLAN scan, which this machine lacks, so it finds no
// instrument and the callers report that no device with the wanted SSID is in range.
using System;
using System.Collections.Generic;
using System.Net;

namespace Brimeto.Csi.IO
{
    /// <summary>Pumps the caller's message loop while a connection is being made.</summary>
    public delegate void ApplicationDoEvents();

    public enum LinkType
    {
        Wifi,
    }

    public enum ConnectionState
    {
        Disconnected,
        Connecting,
        Connected,
    }

    public sealed class ConnectionStatus
    {
        public ConnectionStatus(ConnectionState connectionState, IPAddress ipAddress)
        {
            ConnectionState = connectionState;
            IPAddress = ipAddress;
        }

        public ConnectionState ConnectionState { get; }

        public IPAddress IPAddress { get; }
    }

    /// <summary>An instrument reachable over its own Wi-Fi access point.</summary>
    public interface IWifiDevice
    {
        string SSID { get; }

        /// <summary>Nothing until a connection was tried.</summary>
        ConnectionStatus ConnectionStatus { get; }

        void Connect(ApplicationDoEvents doEvents, Func<string> password);

        void Disconnect();
    }

    public interface IDeviceProvider<out T>
    {
        IEnumerable<T> Discover();
    }

    public class DeviceManager
    {
        /// <summary>The provider for the link type; Wi-Fi is the only one.</summary>
        public IDeviceProvider<T> GetDeviceProvider<T>(LinkType linkType) where T : class
        {
            if (linkType == LinkType.Wifi && typeof(T).IsAssignableFrom(typeof(IWifiDevice)))
                return new WifiDeviceProvider<T>();
            return null;
        }

        private sealed class WifiDeviceProvider<T> : IDeviceProvider<T> where T : class
        {
            public IEnumerable<T> Discover()
            {
                // An instrument announces itself as a Wi-Fi access point. Listing the access points
                // in range needs the operating system's WLAN scan, which this machine does not
                // offer (no wireless LAN interface, no WLAN service under Mono): nothing is found.
                yield break;
            }
        }
    }
}

namespace Brimeto.Csi.IO.Win32
{
    /// <summary>The library's Windows-specific part; the callers import the namespace only.</summary>
    internal static class NamespaceHolder
    {
    }
}

namespace Brimeto.Csi.IO.TCPDataTunnel
{
    /// <summary>The library's TCP data tunnel; the callers import the namespace only.</summary>
    internal static class NamespaceHolder
    {
    }
}

/*
 * Wraps a SimpleWifi WLAN interface behind IWlanInterface, passing its state, network interface
 * and available-network list straight through. On top of those, it reports the connected profile
 * name and offers an asynchronous scan that turns the available networks into SSID strings.
 */
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Communication.Extensions;
using NLog;
using SimpleWifi.Win32;
using SimpleWifi.Win32.Interop;

namespace Alrinor.Sdk.Communication.Discovery.Wifi
{
    internal class WlanInterfaceWrapper : IWlanInterface
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly WlanInterface _wlanInterface;

        public WlanInterfaceWrapper(WlanInterface wlanInterface)
        {
            _wlanInterface = wlanInterface;
        }

        #region IWlanInterface Members

        public WlanInterfaceState InterfaceState
        {
            get { return _wlanInterface.InterfaceState; }
        }

        public System.Net.NetworkInformation.NetworkInterface NetworkInterface
        {
            get { return _wlanInterface.NetworkInterface; }
        }

        public IEnumerable<WlanAvailableNetwork> GetAvailableNetworkList(int flags)
        {
            // The int is cast directly to the SimpleWifi flags enum; GetAvailableSsids passes 0,
            // meaning no flags are set.
            return _wlanInterface.GetAvailableNetworkList((WlanGetAvailableNetworkFlags) flags);
        }

        #endregion

        public string ConnectedNetworkSsid
        {
            get
            {
                // Returns the current connection's profile name, which need not equal the
                // broadcast SSID; any state other than Connected gives an empty string.
                if (_wlanInterface.InterfaceState == WlanInterfaceState.Connected)
                {
                    return _wlanInterface.CurrentConnection.profileName;
                }
                return string.Empty;
            }
        }

        public Task<IEnumerable<string>> GetAvailableSsids(CancellationToken ct)
        {
            // Runs on the thread pool; the token only keeps the task from starting if it is
            // already cancelled, and cancellation during the loop ends it early with the SSIDs
            // gathered so far instead of throwing.
            return Task.Run(() =>
            {
                var ssidList = new List<string>();
                _wlanInterface.Scan();
                // The list is read right after the scan is requested and nothing removes repeats,
                // so one SSID may appear more than once.
                var networkList = GetAvailableNetworkList(0).ToList();
                Logger.Debug("Found {0} wireless networks", networkList.Count);
                foreach (var network in networkList)
                {
                    if (ct.IsCancellationRequested)
                    {
                        break;
                    }
                    ssidList.Add(network.dot11Ssid.ToAsciiString());
                }
                return (IEnumerable<string>) ssidList;
            }, ct);
        }
    }
}

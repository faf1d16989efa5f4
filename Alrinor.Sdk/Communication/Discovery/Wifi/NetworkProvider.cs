/*
 * Answers Wi-Fi and IP reachability questions and sends discovery broadcasts. Wireless interfaces
 * are re-read from a new WlanClient on every query. Broadcasts go only to connected interfaces
 * whose SSID the device name validator rejects, each mapped to its operating-system network
 * interface. Reachability checks share one Ping, which Dispose releases.
 */
namespace Alrinor.Sdk.Communication.Discovery.Wifi
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net;
    using System.Net.NetworkInformation;
    using System.Threading;
    using System.Threading.Tasks;

    using Common.Internal;
    using Common.Internal.Device.Abstractions;
    using Common.Internal.Discovery.Abstractions;
    using Common.Internal.Extensions;

    using Extensions;

    using NLog;

    using SimpleWifi.Win32;
    using SimpleWifi.Win32.Interop;


    internal class NetworkProvider : INetworkProvider
    {
        #region Static Fields

        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        #endregion

        #region Fields

        private readonly IDeviceNameValidator _deviceNameValidator;

        private readonly IUdpBroadcastHandler _udpBroadcastHandler;

        /// <summary>
        /// Ping allows only one pending send per instance, so IsIpAvailable calls on the same
        /// provider must not overlap.
        /// </summary>
        private readonly Ping _ping = new Ping();

        #endregion

        #region Constructors

        public NetworkProvider(IDeviceNameValidator deviceNameValidator, IUdpBroadcastHandler udpBroadcastHandler)
        {
            this._deviceNameValidator = deviceNameValidator;
            this._udpBroadcastHandler = udpBroadcastHandler;
        }

        #endregion

        #region Properties

        /// <summary>
        /// A null interface list yields an empty sequence instead of null.
        /// </summary>
        static IEnumerable<IWlanInterface> AvailableWirelessInterfaces => new WlanClient().Interfaces?.Select(i => new WlanInterfaceWrapper(i)) ?? Enumerable.Empty<IWlanInterface>();

        /// <summary>
        /// The chain is lazy, so nothing is queried until the sequence is enumerated.
        /// </summary>
        IEnumerable<NetworkInterface> AvailableConnectedInterfaces => AvailableWirelessInterfaces
            .FilterConnected()
            .FilterOutConnectedToDistoHotspot(this._deviceNameValidator)
            .SelectNetworkInterfaces();

        #endregion

        #region Public Methods and Operators

        public Task<bool> IsIpAvailable(string ipAddress)
        {
            // A null address is logged and raises ArgumentException, and a malformed string makes
            // IPAddress.Parse throw FormatException.
            var ip = IPAddress.Parse(ipAddress ?? throw Logger.LogAndThrow<ArgumentException>("IP Address cant be null"));
            return this.IsIpAvailable(ip);
        }

        public async Task<bool> IsIpAvailable(IPAddress ip)
        {
            // Sends up to three pings with a 1000 ms timeout each and returns true on the first
            // success, so an unreachable address takes about three seconds to report false.
            for (var i = 0; i < 3; i++)
            {
                if ((await this._ping.SendPingAsync(ip, 1000)).Status == IPStatus.Success)
                {
                    return true;
                }
            }

            return false;
        }

        public bool IsSsidAvailable(string ssid)
        {
            // Scans the visible networks of every wireless interface and compares each
            // ASCII-decoded SSID with an ordinal, case-sensitive match.
            return AvailableWirelessInterfaces.Any(i => i.GetAvailableNetworkList(0).Any(wlanNetwork => wlanNetwork.dot11Ssid.ToAsciiString() == ssid));
        }

        public bool IsConnectedToSsid(string ssid)
        {
            return AvailableWirelessInterfaces.Any(wi => wi.InterfaceState == WlanInterfaceState.Connected && wi.ConnectedNetworkSsid == ssid);
        }

        public Task<IEnumerable<string>> GetAvailableSsids(CancellationToken ct)
        {
            return AvailableWirelessInterfaces.GetAvailableSsidsOnAllInterfaces(ct);
        }

        public void BroadcastPackets(Action<byte[]> dataReceived, byte[] message, CancellationToken ct)
        {
            // The default discovery listening interval is passed as the per-interface timeout to
            // the broadcast handler.
            this.AvailableConnectedInterfaces.BroadcastDiscoveryPacket(this._udpBroadcastHandler, message, dataReceived, ct, AlrinorSdkConstants.DefaultDiscoveryUdpListeningInterval);
        }

        public void Dispose()
        {
            this._ping?.Dispose();
        }

        #endregion
    }
}

/*
 * Computes a broadcast address for each network interface and sends one discovery packet to that
 * address through the UDP handler. A separate filter keeps only Ethernet interfaces.
 */
namespace Alrinor.Sdk.Communication.Extensions
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Net;
    using System.Net.NetworkInformation;
    using System.Net.Sockets;
    using System.Runtime.CompilerServices;
    using System.Threading;

    using Common.Internal.Discovery.Abstractions;
    using Common.Internal.Extensions;

    using NLog;

    internal static class NetworkInterfaceExtensions
    {
        #region Methods

        internal static IPAddress GetBroadcastAddress(this NetworkInterface networkInterface)
        {
            if (!networkInterface.GetIPProperties().GetIPv4Properties().IsDhcpEnabled)
            {
                return IPAddress.Broadcast;
            }

            // Only the first IPv4 unicast address is used, and an interface with none also falls
            // back to the limited broadcast address.
            var unicastIpInfo = networkInterface.GetIPProperties().UnicastAddresses.FirstOrDefault(a => a.Address.AddressFamily == AddressFamily.InterNetwork);
            if (unicastIpInfo == null)
            {
                return IPAddress.Broadcast;
            }

            var hostAddress = unicastIpInfo.Address;
            var subnetMask = unicastIpInfo.IPv4Mask;

            var hostAdressUint = BitConverter.ToUInt32(hostAddress.GetAddressBytes(), 0);
            var subNetMaskUint = BitConverter.ToUInt32(subnetMask.GetAddressBytes(), 0);

            return new IPAddress(BitConverter.GetBytes(hostAdressUint | ~subNetMaskUint));
        }

        internal static IEnumerable<NetworkInterface> FilterEthernetInterfaces(this IEnumerable<NetworkInterface> networkInterfaces)
        {
            return networkInterfaces.Where(ni => ni.NetworkInterfaceType == NetworkInterfaceType.Ethernet);
        }

        internal static void BroadcastDiscoveryPacket(this IEnumerable<NetworkInterface> networkInterfaces, IUdpBroadcastHandler udpBroadcastHandler, byte[] message, Action<byte[]> callback, CancellationToken ct, TimeSpan timeout, [CallerMemberName] string className = null)
        {
            // The logger is named after the calling member, which the compiler fills in through
            // CallerMemberName.
            var logger = LogManager.GetLogger(className);
            // The list is materialized once, so the emptiness check, the count and the loop all
            // use the same single enumeration.
            var enumerable = networkInterfaces as IList<NetworkInterface> ?? networkInterfaces.ToList();
            if (!enumerable.Any())
            {
                logger.Error("No network interfaces found");
                return;
            }

            logger.Debug($"Found {enumerable.Count} network interfaces, begining broadcast");
            enumerable.ForEach(ni => udpBroadcastHandler.Broadcast(ni.GetBroadcastAddress(), message, callback, ct, timeout));
        }

        #endregion
    }
}

/*
 * Creates UDP clients set up for broadcast discovery and wraps each one as an IUdpClient. Every
 * client is bound to the default port on all interfaces with address reuse enabled, so several
 * clients can hold that port at once.
 */
using System.Net;
using System.Net.Sockets;
using System.Runtime.CompilerServices;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    using UdpClient = System.Net.Sockets.UdpClient;

    internal class UdpClientFactory : IUdpClientFactory
    {
        private static readonly NLog.Logger Logger = NLog.LogManager.GetCurrentClassLogger();

        public IUdpClient Create([CallerMemberName] string caller = "")
        {
            Logger.Trace("Creating udpClient, called by " + caller);
            IUdpClient udpClient = new UdpClientWrapper(CreateClient());
            return udpClient;
        }

        private static UdpClient CreateClient()
        {
            UdpClient udpClient = new UdpClient();
            // ReuseAddress has to be set before Bind to take effect.
            udpClient.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, true);
            udpClient.Client.EnableBroadcast = true;
            udpClient.Client.ReceiveBufferSize = 4096;
            // Receive blocks for at most 2000 ms and then throws a SocketException with TimedOut.
            // UdpBroadcastHandler relies on this to check its overall timeout.
            udpClient.Client.ReceiveTimeout = 2000;
            udpClient.Client.Bind(new IPEndPoint(IPAddress.Any, AlrinorSdkConstants.DefaultDistoPort));
            Logger.Debug($"Created UdpClient on port {AlrinorSdkConstants.DefaultDistoPort}");
            return udpClient;
        }
    }
}

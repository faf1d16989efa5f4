/*
 * Builds an ITcpClient for an endpoint by creating a new, unconnected TcpClient, logging its
 * creation, and wrapping it with the endpoint in a TcpClientWrapper.
 */
using System.Net.Sockets;
using NLog;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Factories;
using System.Net;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class TcpClientFactory : ITcpClientFactory
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        public ITcpClient Create(IPEndPoint endPoint)
        {
            // Every call gets its own fresh TcpClient, so no two wrappers share one client.
            ITcpClient communication = new TcpClientWrapper(CreateClient(), endPoint);
            return communication;
        }

        private static TcpClient CreateClient()
        {
            TcpClient client = new TcpClient();
            Logger.Debug("Created TcpClient for communication purposes");
            return client;
        }
    }
}

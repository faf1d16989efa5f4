/*
 * Builds a TcpConnectionWatcher for a given IP address, passing each watcher the network provider
 * this factory received at construction, so all watchers it creates share that provider.
 */
using System.Net;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class TcpConnectionWatcherFactory : ITcpConnectionWatcherFactory
    {
        private readonly INetworkProvider _networkProvider;

        public TcpConnectionWatcherFactory(INetworkProvider networkProvider)
        {
            _networkProvider = networkProvider;
        }

        public Common.Internal.Communication.ITcpConnectionWatcher CreateWatcher(IPAddress ipAddress)
        {
            // A new watcher is created on every call; none are cached or reused.
            return new TcpConnectionWatcher(ipAddress, _networkProvider);
        }
    }
}

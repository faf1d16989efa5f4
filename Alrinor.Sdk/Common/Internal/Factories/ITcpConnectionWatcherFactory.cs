/*
 * Declares a factory that creates a TCP connection watcher for one IP address.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System.Net;
    using Communication;
#pragma warning disable 1591

    internal interface ITcpConnectionWatcherFactory
    {
        ITcpConnectionWatcher CreateWatcher(IPAddress ipAddress);
    }
}

/*
 * Declares a factory that makes a named TCP listener over an existing client, with a Wi-Fi message
 * handler and an error callback.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System;
    using Communication;
    using Communication.Response;
#pragma warning disable 1591

    internal interface ITcpListenerFactory
    {
        ITcpListener Create(string name, ITcpClient tcpClient, IMessageHandler<WifiMessage> messageHandler, Action<bool, Exception> onError);
    }
}

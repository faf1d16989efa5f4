/*
 * Declares a factory that builds a Wi-Fi command executor over an existing TCP client, wired to a
 * raw-response data callback, an error callback and a Wi-Fi message handler.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System;
    using Communication;
    using Communication.Response;
    using Communication.Response.RawResponse;
#pragma warning disable 1591

    internal interface IWifiCommandExecutorFactory
    {
        IWifiCommandExecutor Create(
            ITcpClient tcpClient,
            Action<WifiRawResponse, string> onDataReceived,
            Action<bool, Exception> onError, 
            IMessageHandler<WifiMessage> messageHandler);
    }
}

/*
 * Creates a Wi-Fi command executor over a TCP client. The message handler doubles as the
 * transmission handler. Creation is logged with the client endpoint.
 */
using System;
using NLog;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.Wifi;

namespace Alrinor.Sdk.Core.Factories
{
    internal class WifiCommandExecutorFactory : IWifiCommandExecutorFactory
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        public IWifiCommandExecutor Create(ITcpClient tcpClient, Action<WifiRawResponse, string> onDataReceived,
            Action<bool, Exception> onError, IMessageHandler<WifiMessage> messageHandler)
        {
            // The handler must also implement ITransmissionHandler, or this cast throws
            // InvalidCastException.
            var handler = new WifiCommandExecutor(tcpClient, (ITransmissionHandler)messageHandler);
            Logger.Debug($"Created TCP connection handler on endpoint: {tcpClient.Endpoint}");
            return handler;
        }
    }
}

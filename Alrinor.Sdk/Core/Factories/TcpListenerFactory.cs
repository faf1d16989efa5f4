/*
 * Builds TCP listeners for Wi-Fi links. Each listener gets a new incoming-message queue made by
 * the injected queue factory from the given message handler and error callback. The shared message
 * extraction service is handed to every listener. Creation is logged at debug level with the
 * listener name and the client endpoint.
 */
using System;
using NLog;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Core.Communication.Wifi;

namespace Alrinor.Sdk.Core.Factories
{
    internal class TcpListenerFactory : ITcpListenerFactory
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        private readonly IExtractMessageService _extractMessageService;
        private readonly IIncomingMessageQueueFactory _messageQueueFactory;

        public TcpListenerFactory(IIncomingMessageQueueFactory messageQueueFactory,
            IExtractMessageService extractMessageService)
        {
            _messageQueueFactory = messageQueueFactory;
            _extractMessageService = extractMessageService;
        }

        public ITcpListener Create(string name, ITcpClient tcpClient,
            IMessageHandler<WifiMessage> messageHandler,
            Action<bool, Exception> onError)
        {
            // The same onError callback goes to both the queue and the listener, so failures from
            // either surface in one place.
            var messageQueue = _messageQueueFactory.Create(messageHandler, onError);
            var tcpConnectionListener =
                new TcpListener(name, tcpClient, messageQueue, onError, _extractMessageService);
            Logger.Debug($"Created {name} TCP connection listener on endpoint: {tcpClient.Endpoint}");
            return tcpConnectionListener;
        }
    }
}

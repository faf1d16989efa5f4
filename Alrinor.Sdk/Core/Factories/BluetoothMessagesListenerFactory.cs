/*
 * Creates a Bluetooth message listener. The characteristics go to the listener, and incoming
 * messages pass through a new queue built by the injected queue factory. That queue calls the
 * message handler for each message and reports processing failures to onError.
 */
using System;
using System.Collections.Generic;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.Bluetooth;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    ///     Creator of bluetooth message listener
    /// </summary>
    internal class BluetoothMessagesListenerFactory : IBluetoothMessagesListenerFactory
    {
        private readonly IIncomingMessageQueueFactory _messageQueueFactory;

        public BluetoothMessagesListenerFactory(IIncomingMessageQueueFactory messageQueueFactory)
        {
            _messageQueueFactory = messageQueueFactory;
        }

        public IBluetoothMessagesListener Create<T>(IDictionary<string, T> characteristics, Action<bool, Exception> onError,
                                                                             IMessageHandler<BluetoothMessage> messageHandler)
        {
            // As in the command executor factory, this cast needs the dictionary to really hold
            // IGattCharacteristic values; a dictionary typed with any other T throws.
            var charactr = (IDictionary<string, IGattCharacteristic>)characteristics;
            var queue = _messageQueueFactory.Create(messageHandler, onError);
            var listen = new BluetoothMessagesListener(charactr, queue);
            return listen;
        }
    }
}

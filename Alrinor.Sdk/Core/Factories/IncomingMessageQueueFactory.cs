using System;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication;

namespace Alrinor.Sdk.Core.Factories
{
    /// <summary>
    /// Makes a new queue on every call. The queue sends each message to the handler and reports
    /// processing failures through onError.
    /// </summary>
    internal class IncomingMessageQueueFactory : IIncomingMessageQueueFactory
    {
        /// <summary>
        ///     Create a queue that handles incoming messages easily
        /// </summary>
        /// <param name="messageHandler">Will be called on each incoming new message</param>
        /// <param name="onError">Will be called on errors while processing the messages</param>
        public IIncomingMessageQueue<T> Create<T>(IMessageHandler<T> messageHandler, Action<bool, Exception> onError)
            where T : IMessage
        {
            var queue = new IncomingMessageQueue<T>(messageHandler, onError);
            return queue;
        }
    }
}

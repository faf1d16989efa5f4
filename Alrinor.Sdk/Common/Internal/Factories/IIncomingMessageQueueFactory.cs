/*
 * Declares a factory that builds an incoming queue for one IMessage type around a handler for that
 * type and an error callback.
 */
namespace Alrinor.Sdk.Common.Internal.Factories
{
    using System;
    using Communication;
#pragma warning disable 1591

    internal interface IIncomingMessageQueueFactory
    {
        IIncomingMessageQueue<T> Create<T>(IMessageHandler<T> messageHandler, Action<bool, Exception> onError) where T : IMessage;
    }
}

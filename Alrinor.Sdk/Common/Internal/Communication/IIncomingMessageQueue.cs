namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;

    /// <summary>
    /// Queues received messages and hands them to a message handler one after another.
    /// </summary>
    internal interface IIncomingMessageQueue<in T> : IDisposable
    {
        void Enqueue(T message);
    }
}

namespace Alrinor.Sdk.Common.Internal.Communication
{
    using System;

    /// <summary>
    /// Assembles received messages into responses.
    /// </summary>
    internal interface IMessageHandler<in T> : IDisposable
    {
        void NewMessage(T message);
    }
}

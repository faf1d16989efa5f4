namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    using System;
    using System.Net;
    using System.Threading;

    /// <summary>
    /// Interface for handling UDP broadcasts.
    /// </summary>
    internal interface IUdpBroadcastHandler
    {
        /// <summary>
        /// Broadcasts a message.
        /// </summary>
        /// <param name="broadcastAddress">The IPv4 address to broadcast to.</param>
        /// <param name="message">The message itself.</param>
        /// <param name="callback">The callback method executed when a message has been received.</param>
        /// <param name="ct">The CancellationToken.</param>
        /// <param name="timeout">The timeout after which the broadcast fails.</param>
        /// <returns>A value indicating whether the broadcast has been successful.</returns>
        bool Broadcast(
            IPAddress broadcastAddress,
            byte[] message,
            Action<byte[]> callback,
            CancellationToken ct = default(CancellationToken),
            TimeSpan timeout = default(TimeSpan));
    }
}

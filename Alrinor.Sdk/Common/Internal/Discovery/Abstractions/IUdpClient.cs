namespace Alrinor.Sdk.Common.Internal.Discovery.Abstractions
{
    using System;
    using System.Net;

    /// <summary>  
    /// Interface for UDP Client.
    /// </summary>
    internal interface IUdpClient : IDisposable
    {
        /// <summary>
        /// Receives response data from the remote device.
        /// </summary>
        /// <returns>Response data.</returns>
        byte[] Receive();

        /// <summary>
        /// Sends message to device.
        /// </summary>
        /// <param name="message">Message to send.</param>
        /// <param name="messageLength">Lenght of the message.</param>
        /// <param name="endpoint">Destination.</param>
        /// <returns>Sent bytes count.</returns>
        int Send(byte[] message, int messageLength, IPEndPoint endpoint);
    }
}

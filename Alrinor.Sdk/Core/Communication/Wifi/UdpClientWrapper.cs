/*
 * Puts a UdpClient behind IUdpClient so datagrams are sent and received through an interface.
 * Dispose closes the wrapped client at most once, guarded by a lock and the IsDisposed flag.
 */
using System.Net;
using System.Net.Sockets;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class UdpClientWrapper : IUdpClient
    {
        private readonly object _disposeLocker = new object();

        #region constructor

        public UdpClientWrapper(UdpClient udpClient)
        {
            _udpClient = udpClient;
        }

        #endregion // constructor

        #region properties

        private readonly UdpClient _udpClient;

        #endregion // Properties

        #region IDispose

        private bool IsDisposed { get; set; }

        #region IDisposable implementation

        public void Dispose()
        {
            Dispose(true);
            System.GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool isDisposing)
        {
            lock (_disposeLocker)
            {
                try
                {
                    if (IsDisposed || !isDisposing)
                    {
                        return;
                    }
                    DoDispose();
                }
                finally
                {
                    IsDisposed = true;
                }
            }
        }

        private void DoDispose()
        {
            // Close releases the wrapped client's socket. After this the wrapper cannot send or
            // receive.
            _udpClient.Close();
        }

        #endregion // IDisposable implementation

        #endregion // IDisposable

        #region IUdpClient implementation

        public byte[] Receive()
        {
            // Receive accepts a datagram from any sender and blocks until one arrives. It fills in
            // the sender's endpoint, but that value is thrown away, so callers get only the
            // payload bytes.
            var remoteEndpoint = new IPEndPoint(IPAddress.Any, 0);
            return _udpClient.Receive(ref remoteEndpoint);
        }

        public int Send(byte[] message, int messageLength, IPEndPoint endpoint)
        {
            // messageLength lets the caller send just the first part of message. The return value
            // is the byte count reported by UdpClient.Send.
            var sendBytes = _udpClient.Send(message, messageLength, endpoint);
            return sendBytes;
        }

        #endregion
    }
}

/*
 * Adapts a TcpClient and its target IPEndPoint to ITcpClient. Connect opens a connection to the
 * stored endpoint asynchronously, Stream gives out the client's network stream, and Connected
 * reports the client's current state. Dispose closes the client once under a lock, and after that
 * Stream throws ObjectDisposedException.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    /// <inheritdoc />
    internal class TcpClientWrapper : ITcpClient
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly TcpClient _tcpClient;

        /// <inheritdoc />
        public TcpClientWrapper(TcpClient tcpClient, IPEndPoint endpoint)
        {
            Endpoint = endpoint;
            _tcpClient = tcpClient;
        }

        /// <inheritdoc />
        public Stream Stream
        {
            get
            {
                if (IsDisposed)
                {
                    throw new ObjectDisposedException(GetType().Name);
                }
                try
                {
                    // GetStream is called on every access and the result is not cached.
                    return _tcpClient.GetStream();
                }
                catch (Exception e)
                {
                    // The error is logged and is not rethrown. Callers must therefore treat
                    // Stream.Null as a sign that no usable connection exists.
                    Logger.Error(e, $"GetStream threw exception, {e}");
                    // This exception is thrown when the network is disabled.
                    // Subsequently we will get Stream.Null, which needs to be
                    // handled.
                    return Stream.Null;
                }
            }
        }

        /// <inheritdoc />
        public Task Connect()
        {
            // The task is returned without being awaited, so a connection failure only shows up
            // when the caller awaits it.
            var connectAsyncTask = _tcpClient.ConnectAsync(Endpoint.Address, Endpoint.Port);
            return connectAsyncTask;
        }

        /// <inheritdoc />
        public IPEndPoint Endpoint { get; }

        private readonly object _disposeLocker = new object();

        /// <summary>
        /// Because of the IsDisposed guard in Dispose(bool), Close runs at most once.
        /// </summary>
        private void DoDispose()
        {
            // dispose managed state (managed objects).
            _tcpClient.Close();
        }

        /// <inheritdoc />
        public bool Connected => _tcpClient.Connected;

        private bool IsDisposed { get; set; }

        /// <inheritdoc />
        public void Dispose()
        {
            Dispose(true);

            GC.SuppressFinalize(this);
        }

        /// <inheritdoc />
        protected virtual void Dispose(bool isDisposing)
        {
            // http://msdn.microsoft.com/en-us/library/ff650315.aspx
            lock (_disposeLocker)
            {
                try
                {
                    // A call with isDisposing false leaves the client open, but the finally block
                    // still sets IsDisposed, so Stream throws afterwards.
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
    }
}

/*
 * Handles connecting and tearing down a TCP listener. Connect opens the TCP client once, then
 * starts Listen on the thread pool with the token from _cts. A one-slot semaphore serialises
 * Connect calls, and the _connected flag rejects any call after a successful connection. Dispose
 * cancels that same token source, which ties the listening task's token to this object's lifetime.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Exceptions.Wifi;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal partial class TcpListener : ITcpListener
    {
        private readonly CancellationTokenSource _cts = new CancellationTokenSource();
        private readonly IExtractMessageService _extractMessageService;
        private readonly IIncomingMessageQueue<WifiMessage> _incomingMessageQueue;
        private readonly Action<bool, Exception> _onError;
        private readonly SemaphoreSlim _semaphore = new SemaphoreSlim(1, 1);
        private readonly string _senderName;
        private readonly ITcpClient _tcpClient;
        private bool _connected;

        protected static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        internal TcpListener(
            string senderName,
            ITcpClient tcpClient,
            IIncomingMessageQueue<WifiMessage> incomingMessageQueue,
            Action<bool, Exception> onError,
            IExtractMessageService extractMessageService)
        {
            _senderName = senderName;
            _tcpClient = tcpClient;
            _incomingMessageQueue = incomingMessageQueue;
            _onError = onError;
            _extractMessageService = extractMessageService;
        }

        public async Task Connect()
        {
            if (IsDisposed)
            {
                throw new ObjectDisposedException(nameof(TcpListener));
            }

            // Only one caller at a time gets past here, so two concurrent Connect calls cannot
            // both see _connected as false.
            await _semaphore.WaitAsync();

            if (_connected)
            {
                // This throw sits outside the try/finally, so the semaphore must be released by
                // hand or every later Connect would wait forever.
                _semaphore.Release();
                throw new WifiConnectionException("Tcp connection already established");
            }

            try
            {
                var ct = _cts.Token;

                // If connecting throws, _connected stays false and the finally still releases the
                // semaphore, so Connect can be retried.
                await _tcpClient.Connect();

                // RunListeningThread returns without waiting for Listen to run.
                RunListeningThread(ct);

                _connected = true;
            }
            finally
            {
                _semaphore.Release();
            }
        }

        private void RunListeningThread(CancellationToken ct)
        {
            // The token goes both to Listen and to Task.Run, so if cancellation has already been
            // requested the task is never started.
            Task.Run(() => Listen(ct), ct);
        }

        #region IDispose

        private readonly object _disposeLocker = new object();

        private bool IsDisposed { get; set; }

        #region IDisposable implementation

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool isDisposing)
        {
            // The lock makes concurrent Dispose calls run DoDispose at most once.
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
            Logger.Trace("Disposing");
            if (!_cts.IsCancellationRequested)
            {
                _cts.Cancel();
            }

            _cts.Dispose();

            Logger.Trace("Disposed");
        }

        #endregion // IDisposable implementation

        #endregion // IDisposable
    }
}

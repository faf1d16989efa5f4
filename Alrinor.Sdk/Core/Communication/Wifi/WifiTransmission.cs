/*
 * Collects the bytes of a two-part Wi-Fi response and fires a callback once it ends. The
 * constructor stores the first message and registers the callback on a token source that cancels
 * itself after five seconds. Finish appends the second part and marks the data complete. Waiting
 * tells the owner whether to keep waiting, and TryCancel or Dispose triggers the callback early.
 */
namespace Alrinor.Sdk.Core.Communication.Wifi
{
    using System;
    using System.Linq;
    using System.Threading;
    using Alrinor.Sdk.Common.Internal.Communication;
    using Alrinor.Sdk.Common.Internal.Communication.Response;

    internal class WifiTransmission : IDisposable
    {
        private static readonly TimeSpan DefaultResponseTimeout = TimeSpan.FromSeconds(5);
        /// <summary>
        /// Fixed at construction. A transmission created at 10:00:00 stops Waiting at 10:00:05,
        /// matching the token source's timeout.
        /// </summary>
        private readonly DateTime _transmissionEndTime = DateTime.Now + DefaultResponseTimeout;
        private readonly object _disposeLocker = new object();
        private bool _dataComplete;

        internal WifiTransmission(WifiMessage message, Action sendResponse)
        {
            this.Data = message.Data;
            this.Sender = message.Sender;
            this.Cts = new CancellationTokenSource(DefaultResponseTimeout);
            // The callback runs once, on the first cancellation, from whichever of timeout,
            // TryCancel or DoDispose comes first.
            this.Cts.Token.Register(sendResponse);
        }

        private CancellationTokenSource Cts { get; }
        internal byte[] Data { get; private set; }

        /// <summary>
        /// False once the deadline passes or once Finish is called, whichever happens first.
        /// </summary>
        internal bool Waiting => DateTime.Now < this._transmissionEndTime && !this._dataComplete;
        internal string Sender { get; }

        private void DoDispose()
        {
            if (!this.Cts.IsCancellationRequested)
            {
                this.Cts.Cancel();
            }

            this.Cts.Dispose();
        }

        internal void TryCancel()
        {
            if (!this.Cts.IsCancellationRequested)
            {
                this.Cts.Cancel();
            }
        }

        public void Finish(byte[] messageData)
        {
            // A 10-byte first part followed by a 6-byte message gives 16 bytes, in arrival order.
            this.Data = this.Data.Concat(messageData).ToArray();
            this._dataComplete = true;
        }

        private bool IsDisposed { get; set; }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool isDisposing)
        {
            // Serializes disposal, so concurrent calls cancel and dispose the token source at most
            // once.
            lock (this._disposeLocker)
            {
                try
                {
                    if (this.IsDisposed || !isDisposing)
                    {
                        return;
                    }

                    this.DoDispose();
                }
                finally
                {
                    this.IsDisposed = true;
                }
            }
        }
    }
}

/*
 * Writes a command's bytes to a connected TCP stream, then waits until the transmission handler
 * raises TransmissionFinished, bounded by a timeout and a cancellation token. The constructor
 * subscribes to that event, and DoDispose unsubscribes. Each Send creates a fresh ManualResetEvent
 * in _mre. TransmissionFinished sets it, and Send disposes and clears it when it ends.
 */
using System;
using System.IO;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Extensions;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class WifiCommandExecutor : IWifiCommandExecutor
    {
        #region constructor

        internal WifiCommandExecutor(ITcpClient tcpClient, ITransmissionHandler transmissionHandler)
        {
            _tcpClient = tcpClient;
            _transmissionHandler = transmissionHandler;
            _transmissionHandler.TransmissionFinished += TransmissionFinished;
        }

        #endregion // constructor

        #region properties

        private readonly object _disposeLocker = new object();
        private readonly ITcpClient _tcpClient;
        private readonly ITransmissionHandler _transmissionHandler;
        private ManualResetEvent _mre;

        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        #endregion // properties

        #region implement IWifiCommandExecutor

        public async Task Send(
            string commandName,
            byte[] data,
            TimeSpan timeout,
            CancellationToken ct)
        {
            // Precondition: the client must already be connected. Otherwise Send fails before
            // anything is written.
            if (!_tcpClient.Connected)
            {
                throw Logger.LogAndThrow<InvalidOperationException>("Tcp client not connected", nameof(Send));
            }

            try
            {
                // The event is created before writing, so a TransmissionFinished raised as soon as
                // the bytes go out finds it and sets it. A signal that arrives while _mre is null
                // is dropped by the null-conditional.
                _mre = new ManualResetEvent(false);

                Logger.Debug($"Writing {data.Length} bytes to stream");

                var writeCount = await Write(data);

                // Write returns either 0 or the full length, so this catches an unwritable stream.
                // For example, with 12 bytes and CanWrite false, writeCount is 0 and an
                // IOException is thrown.
                if (writeCount != data.Length)
                {
                    throw Logger.LogAndThrow<IOException>(
                        $"Writing to stream failed, or not all bytes written. Written bytes count = {writeCount}",
                        nameof(Send));
                }

                Logger.Debug($"{data.Length} bytes written, stream flushed");

                // Waits at most the given timeout for TransmissionFinished.
                await _mre.WaitOneAsync(timeout, ct);

                Logger.Debug("Finishing transmission");
            }
            catch (Exception ex)
            {
                // Every exception, including the IOException above and any from the wait, goes
                // through LogAndThrow, and its result is thrown.
                throw Logger.LogAndThrow(ex, "Writing to stream threw an exception. ", nameof(Send));
            }
            finally
            {
                // Clearing the field after disposal makes a late TransmissionFinished find null
                // and do nothing.
                _mre.Dispose();
                _mre = null;
            }
        }

        #endregion // implement IWifiCommandExecutor

        private async Task<int> Write(byte[] data)
        {
            // when the method is called; we do an async, awaited, write to the stream
            var stream = _tcpClient.Stream;
            if (!stream.CanWrite)
            {
                // Stream can't be written; return zero bytes written; rest of logic will fail
                return 0;
            }
            // The byte count is not read back: WriteAsync either writes all the bytes or throws,
            // so data.Length is returned. The flush is synchronous.
            await stream.WriteAsync(data, 0, data.Length);
            stream.Flush();
            return data.Length;
        }

        #region IDispose

        private bool IsDisposed { get; set; }

        #region IDisposable implementation

        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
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
            // If a Send is still waiting, the event it waits on is disposed here.
            _mre?.Dispose();
            _transmissionHandler.TransmissionFinished -= TransmissionFinished;
        }

        /// <summary>
        /// Sets the current Send's event, which lets its wait complete. It has no effect when no
        /// Send is in progress.
        /// </summary>
        public void TransmissionFinished(object sender, EventArgs eventArgs)
        {
            _mre?.Set();
        }

        #endregion // IDisposable implementation

        #endregion // IDisposable
    }
}

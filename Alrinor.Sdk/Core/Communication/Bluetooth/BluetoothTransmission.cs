using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
    /// <summary>
    /// Collects the characteristic values of one Bluetooth answer. The answer is complete when the
    /// timeout passes or the transmission is cancelled; then the response is sent.
    /// </summary>
    internal class BluetoothTransmission : IDisposable
    {
        private readonly TaskCompletionSource<bool> _finished = new TaskCompletionSource<bool>(TaskCreationOptions.RunContinuationsAsynchronously);
        private readonly CancellationTokenSource _cts;
        private readonly object _disposeLocker = new object();

        internal BluetoothTransmission(TimeSpan timeout, Action sendResponse, int transmissionId)
        {
            TransmissionId = transmissionId;
            _cts = new CancellationTokenSource(timeout);
            // Callbacks run last registered first: the response is sent before waiters go on.
            _cts.Token.Register(() => _finished.TrySetResult(true));
            _cts.Token.Register(sendResponse);
        }

        internal int TransmissionId { get; }

        internal string Command { get; set; }

        internal Dictionary<string, byte[]> Data { get; } = new Dictionary<string, byte[]>();

        internal void Add(KeyValuePair<string, byte[]> value)
        {
            Data[value.Key] = value.Value;
        }

        internal Task AwaitResponse()
        {
            return _finished.Task;
        }

        internal void TryCancel()
        {
            lock (_disposeLocker)
            {
                if (!IsDisposed && !_cts.IsCancellationRequested)
                {
                    _cts.Cancel();
                }
            }
        }

        private bool IsDisposed { get; set; }

        public void Dispose()
        {
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return;
                }
                IsDisposed = true;
            }
            _finished.TrySetResult(false);
            _cts.Dispose();
        }
    }
}

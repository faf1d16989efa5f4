/*
 * Polls whether one IP address is reachable at a fixed interval and raises ConnectionStateChanged
 * only when reachability flips. StartWatching runs the polling loop on the thread pool. The loop
 * keeps the last known state in a local variable. Dispose cancels the token source that the loop
 * reads, so the loop ends at its pending delay or at its next while check.
 */
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;

namespace Alrinor.Sdk.Core.Communication.Wifi
{
    internal class TcpConnectionWatcher : ITcpConnectionWatcher
    {
        private readonly CancellationTokenSource _cts = new CancellationTokenSource();
        private readonly IPAddress _ipAddress;
        private readonly INetworkProvider _networkProvider;

        internal TcpConnectionWatcher(IPAddress ipAddress, INetworkProvider networkProvider)
        {
            _ipAddress = ipAddress;
            _networkProvider = networkProvider;
        }

        public void StartWatching()
        {
            Task.Run(Watch, _cts.Token);
        }

        public event EventHandler<WifiConnectionStateChangedArgs> ConnectionStateChanged;

        private async Task Watch()
        {
            var ct = _cts.Token;
            // Starting as Connected means a device that stays reachable raises nothing. The first
            // event is therefore always Disconnected.
            var connectionState = WifiConnectionState.Connected;
            while (!ct.IsCancellationRequested)
            {
                // The delay comes before the check, so the first probe happens one full interval
                // after StartWatching.
                await Task.Delay(AlrinorSdkConstants.DefaultConnectionCheckInterval, ct);

                var isOnline = await _networkProvider.IsIpAvailable(_ipAddress);
                if (isOnline)
                {
                    if (connectionState == WifiConnectionState.Disconnected)
                    {
                        connectionState = WifiConnectionState.Connected;

                        ConnectionStateChanged?.Invoke(this, new WifiConnectionStateChangedArgs(connectionState));
                    }
                }
                else
                {
                    // Already disconnected: skipping here keeps repeated failed probes from
                    // raising the same Disconnected event again.
                    if (connectionState == WifiConnectionState.Disconnected)
                    {
                        continue;
                    }
                    connectionState = WifiConnectionState.Disconnected;

                    ConnectionStateChanged?.Invoke(this, new WifiConnectionStateChangedArgs(connectionState));
                }
            }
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
            try
            {
                // The finally block marks the object disposed even on an early return or when
                // DoDispose throws, so a second Dispose does nothing.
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

        private void DoDispose()
        {
            if (!_cts.IsCancellationRequested)
            {
                _cts.Cancel();
            }
            _cts.Dispose();
        }

        #endregion // IDisposable implementation

        #endregion // IDisposable
    }
}

/*
 * Provides the shared connect, send and disconnect lifecycle for device channels by driving a
 * state object through Next() calls. Subclasses supply the transport work through ConnectInternal,
 * SendCommandInternal, Read and DisconnectInternal. Connect checks and advances the state under a
 * lock, subscribes to radio availability, runs the subclass connect and advances the state again;
 * any failure is logged and turned into a disconnect plus a failed result. A radio turning off
 * swaps in an offline state and raises Error, while a radio turning back on waits five seconds
 * before advancing that offline state. Disposal happens once and runs the disconnect path with
 * disposing set.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Device.EventArgs;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using Alrinor.Sdk.Common.Public.Exceptions.Wifi;
using Alrinor.Sdk.Core.Communication.ConnectionStates;
using NLog;
using Log = NLog.Logger;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal abstract class DeviceChannelBase : IDeviceChannel, IDeviceWatcherNotificationsReceiver
    {
        // ReSharper disable once MemberCanBePrivate.Global
        protected static readonly Log Logger = LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Locker is static, so state checks and transitions are serialized across every channel
        /// instance, not per channel.
        /// </summary>
        protected static readonly object Locker = new object();

        private readonly IRadioAvailabilityService _availabilityService;

        protected readonly IDeviceInfo DeviceInfo;

        private readonly object _disposeLocker = new object();

        protected DeviceChannelBase(IRadioAvailabilityService availabilityService, IDeviceInfo deviceInfo)
        {
            _availabilityService = availabilityService;
            DeviceInfo = deviceInfo;
        }

        /// <summary>
        /// Connect, SendCommand and Disconnect read this without a null check, so it has to be
        /// assigned before any of them is called.
        /// </summary>
        public IConnectionStateInternal ConnectionState { get; set; }

        public ConnectionType ConnectionType => DeviceInfo.ConnectionType;

        public virtual bool Connected { get; protected set; } = false;

        public event EventHandler<ConnectionErrorEventArgs> Error;

        public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

        // ReSharper disable once EventNeverSubscribedTo.Global
        public event EventHandler<IRawResponse> DataReceived;

        public abstract string ModelName { get; protected set; }

        /// <summary>
        /// Only a refusal by the state or a disposed channel throws; every later failure, including
        /// an unavailable radio or cancellation through token inside ConnectInternal, comes back in
        /// the returned ConnectionResult.
        /// </summary>
        public async Task<ConnectionResult> Connect(CancellationToken token = new CancellationToken())
        {
            ThrowIfDisposed();

            lock (Locker)
            {
                if (!ConnectionState.CanConnect)
                    throw Logger.LogAndThrow<InvalidOperationException>($"Cannot connect - device is in {ConnectionState.GetType().Name} state", nameof(Connect));

                // The state is advanced inside the lock, so a concurrent Connect is checked
                // against the advanced state rather than the connectable one.
                ConnectionState.Next();
            }            

            return await Task.Run(async () =>
            {
                // Task.Run is not given the caller's token, so this body always runs.
                try
                {
                    // Subscribing before the availability check means a radio change during the
                    // attempt still reaches this channel; the disconnect path removes the handler
                    // again.
                    _availabilityService.AvailabilityChanged += AvailabilityServiceOnAvailabilityChanged;

                    if (!_availabilityService.Available)
                    {
                        // Only Bluetooth gets BluetoothConnectionException; every other connection
                        // type reports the unavailable radio as a WifiConnectionException.
                        if (ConnectionType == ConnectionType.Bluetooth)
                            throw new BluetoothConnectionException(
                                $"{_availabilityService.RadioKind} is unavailable");

                        throw new WifiConnectionException(
                                $"{_availabilityService.RadioKind} is unavailable");
                    }

                    await ConnectInternal(token);

                    ConnectionState.Next();

                    Log($"successfully connected, model - {ModelName}");

                    return new ConnectionResult(ModelName);
                }
                catch (Exception ex)
                {
                    Logger.Error(ex);
                    // If the state refuses to disconnect, Disconnect only logs and returns, and
                    // the failed result is still returned.
                    await Disconnect();
                    return new ConnectionResult(ex);
                }
            }, CancellationToken.None).ConfigureAwait(false);
        }

        public Task SendCommand(string commandName, byte[] payload, TimeSpan timeout, CancellationToken ct)
        {
            ThrowIfDisposed();

            if (!ConnectionState.CanSendCommands)
                throw Logger.LogAndThrow<InvalidOperationException>(
                    $"Trying to send command in {ConnectionState.GetType().Name} state",
                    nameof(SendCommand));

            // A 101-byte payload is logged only as "payload of length 101", while a 100-byte
            // payload is logged as UTF-8 text.
            Log(payload.Length > 100
                ? $"sending command with payload of length {payload.Length}"
                : $"sending command with payload {payload.ToUtf8String()}");

            return SendCommandInternal(commandName, payload, timeout, ct);
        }

        protected abstract Task SendCommandInternal(string commandName, byte[] payload, TimeSpan timeout, CancellationToken ct);


        public abstract Task<IRawResponse> Read(TimeSpan timeout = new TimeSpan(),
            CancellationToken ct = new CancellationToken());

        public Task Disconnect()
        {
            return Disconnect(false);
        }

        // ReSharper disable once UnusedMember.Global
        // ReSharper disable once MemberCanBeProtected.Global
        public void OnConnectionStateChanged(ConnectionState connectionState)
        {
            ConnectionStateChanged?.Invoke(this, new ConnectionStateChangedEventArgs(connectionState));
        }

        private void AvailabilityServiceOnAvailabilityChanged(object sender, AvailabilityEventArgs e)
        {
            // The handler runs on the thread pool without being awaited, so the radio service's
            // event is not held up by the five-second delay, and exceptions from that task are not
            // observed here.
            Task.Run(() => OnAvailabilityChangedAsync(e));
        }

        private async Task OnAvailabilityChangedAsync(AvailabilityEventArgs e)
        {
            if (e.RadioState == RadioState.Off)
            {
                // The offline state wraps the previous state, and Error is raised as non-critical,
                // so no disconnect is started.
                ConnectionState = new InterfaceOfflineState(this, ConnectionState);
                LogError(new ConnectionErrorEventArgs(false,$"{e.RadioKind} turned off",null));
            }
            else
            {
                // After the radio returns, the state is advanced only if it is still an offline
                // state once the five seconds have passed.
                await Task.Delay(TimeSpan.FromSeconds(5));

                if (ConnectionState is InterfaceOfflineState)
                    ConnectionState.Next();
            }

            // Subclasses are notified after the base handling, for both the off and the on case.
            await OnAvailabilityChanged(e.RadioState);
        }

        protected abstract Task ConnectInternal(CancellationToken token);

        protected virtual Task OnAvailabilityChanged(RadioState eRadioState)
        {
            return Task.CompletedTask;
        }

        /// <summary>
        /// When disposing is true, the disposed check is skipped, which lets DisposeAsync run this
        /// after it has set IsDisposed.
        /// </summary>
        protected async Task Disconnect(bool disposing)
        {
            if(!disposing)
                ThrowIfDisposed();

            Log("disconnecting started, state " + ConnectionState.GetType().Name);

            lock (Locker)
            {
                if (!ConnectionState.CanDisconnect)
                {
                    LogError(false,$"cant disconnect - connection is in {ConnectionState.GetType().Name}, returning");
                    return;
                }

                // The state advances twice per disconnect: Next(true) inside the lock before the
                // teardown, then Next() after DisconnectInternal finishes.
                ConnectionState.Next(true);
            }           

            // Unsubscribing before the teardown keeps new availability events from reaching this
            // channel while it disconnects.
            _availabilityService.AvailabilityChanged -= AvailabilityServiceOnAvailabilityChanged;

            await DisconnectInternal(disposing);

            ConnectionState.Next();

            Log("successfully disconnected");
        }
        protected abstract Task DisconnectInternal(bool disposing);

        protected void OnDataReceived(IRawResponse response)
        {
            Log($"Data received : {response}");
            DataReceived?.Invoke(this, response);
        }

        protected void OnDataReceived(IRawResponse response, string sender)
        {
            Log($"{sender}Data received : {response}");
            DataReceived?.Invoke(this, response);
        }

        protected void Log(string message)
        {
            Logger.Info($"Device {DeviceInfo.Name} - " + message);
        }
        /// <summary>
        /// Because this is async void, a critical error returns to the caller at the await, and Log
        /// and Error run only after Disconnect completes; exceptions from Disconnect cannot be
        /// caught by the caller.
        /// </summary>
        protected async void LogError(ConnectionErrorEventArgs args)
        {
            if (args.Critical)
            {
                await Disconnect();
            }       

            Log(args.Message);
            Error?.Invoke(this, args);
        }

        protected void LogError(bool critical,string message, Exception exception = null)
        {
            LogError(new ConnectionErrorEventArgs(critical,message,exception));
        }

        private void ThrowIfDisposed()
        {
            if (IsDisposed)
                throw Logger.LogAndThrow<ObjectDisposedException>("Channel disposed", nameof(ThrowIfDisposed));
        }

        /// <summary>
        /// The lock makes disposal happen once; a second call returns a completed task without
        /// disconnecting again.
        /// </summary>
        public Task DisposeAsync()
        {
            lock (_disposeLocker)
            {
                if (IsDisposed)
                    return Task.CompletedTask;

                IsDisposed = true;
            }

            return Disconnect(true);
        }

        private bool IsDisposed { get; set; }

        public virtual void OnDeviceWatcherAdded()
        {
          
        }

        public virtual void OnDeviceWatcherRemoved()
        {
         
        }
    }
}

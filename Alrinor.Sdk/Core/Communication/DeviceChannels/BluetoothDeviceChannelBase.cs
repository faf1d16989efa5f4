/*
 * Manages a Bluetooth LE device connection for a subclass that names the command characteristic.
 * Connecting creates the device through a factory and reads its model name. It creates the
 * reconnection strategy once, runs the subclass hook and checks that the Disto service exists. It
 * then builds the message handler, command executor and listener from the characteristics, starts
 * listening and subscribes to status changes. A Disconnected status moves the state machine to
 * lost connection and cancels any pending command or read; any other status queues a reconnect,
 * which retries the strategy up to three times. Both transitions are checked under Locker, and
 * disconnecting tears the components down before disposing the device.
 */
using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using Alrinor.Sdk.Core.Communication.DeviceInfo;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    /// <summary>
    /// Subclasses supply CommandCharacteristicId and may override ConnectDeviceSpecific and
    /// DisconnectDeviceSpecific to add steps around the shared connect and disconnect sequence.
    /// </summary>
    internal abstract class BluetoothDeviceChannelBase : DeviceChannelBase
    {
        private readonly IBluetoothCommandExecutorFactory _commandExecutorFactory;
        private readonly IBluetoothReconnectionStrategyFactory _bluetoothReconnectionStrategyFactory;
        private readonly IBluetoothLEDeviceFactory _deviceFactory;
        private readonly BluetoothDeviceInfo _bluetoothDeviceInfo;
        private readonly IMessageHandlerFactory _messageHandlerFactory;
        private readonly IBluetoothMessagesListenerFactory _messagesListenerFactory;

        protected IBluetoothMessagesListener Listener;
        protected IBluetoothReconnectionStrategy ReconnectionStrategy;

        private IBluetoothCommandExecutor _commandExecutor;
        private IMessageHandler<BluetoothMessage> _messageHandler;

        /// <summary>
        /// Linked sources for the command or read currently in flight, so ConnectionLost can cancel
        /// them; null while nothing is pending.
        /// </summary>
        private CancellationTokenSource _commandCts;
        private CancellationTokenSource _readCts;

        protected IBluetoothLEDevice Device { get; private set; }

        protected abstract string CommandCharacteristicId { get; }

        protected BluetoothDeviceChannelBase(Common.Public.Device.IDeviceInfo deviceInfo, IBluetoothCommandExecutorFactory commandExecutorFactory, IBluetoothMessagesListenerFactory messagesListenerFactory,
            IBluetoothLEDeviceFactory deviceFactory, IRadioAvailabilityService bluetoothAvailabilityService, IMessageHandlerFactory messageHandlerFactory, IBluetoothReconnectionStrategyFactory bluetoothReconnectionStrategyFactory)
                    : base(bluetoothAvailabilityService, deviceInfo)
        {
            // The cast throws InvalidCastException if the caller passes any other IDeviceInfo
            // implementation.
            _bluetoothDeviceInfo = (BluetoothDeviceInfo)deviceInfo;
            _commandExecutorFactory = commandExecutorFactory;
            _messagesListenerFactory = messagesListenerFactory;
            _deviceFactory = deviceFactory;
            _messageHandlerFactory = messageHandlerFactory;
            _bluetoothReconnectionStrategyFactory = bluetoothReconnectionStrategyFactory;
            ConnectionState = new ConnectionStates.DisconnectedState(this);
        }

        public override bool Connected
        {
            // A null Device, before connecting or after disconnecting, makes the comparison false.
            get { return Device?.ConnectionStatus == BluetoothConnectionStatus.Connected;}
        }

        public override string ModelName { get; protected set; }

        protected override async Task ConnectInternal(CancellationToken token)
        {
            Device = await _deviceFactory.Create(_bluetoothDeviceInfo);

            ModelName = Device.ModelName;
            Log($"model name: {ModelName}");

            // The strategy is created on the first connect only and kept across later connects and
            // disconnects; Reconnect treats a null strategy as a sign that no connect got this
            // far.
            if (ReconnectionStrategy == null)
            {
                ReconnectionStrategy = _bluetoothReconnectionStrategyFactory.Create(this, ModelName);
            }

            await ConnectDeviceSpecific();

            // This check runs after the subclass hook, so it sees the device as the hook left it.
            if (Device.DistoService == null)
                throw new BluetoothConnectionException("Disto service not available");

            await ConfigureComponents();
        }

        protected virtual Task ConnectDeviceSpecific()
        {
            return Task.CompletedTask;
        }

        internal async Task ConfigureComponents()
        {
            var gattCharacteristics = Device.Characteristics;

            // An empty characteristic collection aborts the connect before any component is
            // created.
            if (!gattCharacteristics.Any())
                throw new BluetoothConnectionException("No Gatt characteristics available");

            Log($"found Disto Service and {gattCharacteristics.Count} characteristics");

            // The handler is created first because both the executor and the listener are built
            // around it; it reports parsed data through OnDataReceived and failures through
            // OnError.
            _messageHandler = _messageHandlerFactory.CreateBluetooth(OnDataReceived, OnError);
            _commandExecutor = _commandExecutorFactory.Create(gattCharacteristics, _messageHandler);
            Listener = _messagesListenerFactory.Create(gattCharacteristics, OnError, _messageHandler);

            await Listener.StartListening();

            // This check runs after listening has started, so the components already exist when it
            // throws; DestroyComponents disposes them on disconnect.
            if (Device.ConnectionStatus == BluetoothConnectionStatus.Disconnected)
                throw new BluetoothConnectionException("Device returns disconnected status for unknown reason");

            // The status subscription comes last, so status changes during setup do not start
            // ConnectionLost or Reconnect.
            Device.ConnectionStatusChanged += DeviceOnConnectionStatusChanged;

            Log($"starting watching connection");
        }

        private async Task Reconnect()
        {
            // The check and the transition happen together under the lock, so when several
            // triggers race (status event, radio on, watcher added) only one advances from
            // LostConnection and the others log and return.
            lock (Locker)
            {
                if (!(ConnectionState is ConnectionStates.LostConnectionState))
                {
                    Log($"started reconnecting but state is not LostConnection - current state {ConnectionState.ConnectionState}");
                    return;
                }

                ConnectionState.Next(false);
            }

            Log($"started reconnecting - state {ConnectionState.ConnectionState}");

            // A lost connection that happened before ConnectInternal created the strategy cannot
            // be recovered here, and this is logged as critical.
            if (ReconnectionStrategy == null)
            {
                LogError(true, "Reconnecting failed. The device wasn't fully connected before the connection lost happened. Please reconnect", default);
                return;
            }

            await TryReconnecting(retryCount: 3);
        }

        private async Task TryReconnecting(int retryCount)
        {
            // With retryCount 3, tries run for i = 0, 1 and 2. A failure at i = 0 or 1 logs a
            // non-critical "on 1 try" or "on 2 try" message. A failure at i = 2 logs a critical
            // message, and the continue simply ends the loop. The first success breaks out early.
            for (var i = 0; i < retryCount; i++)
            {
                try
                {
                    await ReconnectionStrategy.Reconnect(Device);

                    Log("successfully restored connection");
                    break;
                }
                catch (Exception ex)
                {
                    var message = ex.Message;

                    if (i == retryCount - 1)
                    {
                        LogError(true, $"Reconnecting failed. Please remove {DeviceInfo.Name} from Windows Bluetooth Settings.\n {message}", default);
                        continue;
                    }

                    LogError(false, $"Reconnecting failed due to {message} on {i+1} try, retrying.", default);
                }
            }
        }

        private void ConnectionLost()
        {
            // Only a Connected state moves on, so repeated Disconnected events after the first are
            // logged and ignored.
            lock (Locker)
            {
                if (!(ConnectionState is ConnectionStates.ConnectedState))
                {
                    Log($"connectionLost but state is not Connected - current state {ConnectionState.ConnectionState}");
                    return;
                }

                ConnectionState.Next(false);
            }

            LogError(false, "Lost connection", default);

            // Cancelling the command source completes the Task.Delay in SendCommandInternal, so
            // the waiting caller gets a cancellation instead of waiting on the executor.
            _commandCts?.Cancel();
            _readCts?.Cancel();
        }

        protected override async Task DisconnectInternal(bool disposing)
        {
            try
            {
                // Components go first, then the subclass hook, then the device itself. An
                // exception anywhere in this sequence is logged rather than rethrown, and it skips
                // the remaining steps.
                await DestroyComponents();
                await DisconnectDeviceSpecific();

                Device?.Dispose();
                Device = null;

                Log("device disposed");
            }
            catch (Exception ex)
            {
                LogError(false, ex.Message, ex);
            }
        }

        protected virtual Task DisconnectDeviceSpecific()
        {
            return Task.CompletedTask;
        }

        internal async Task DestroyComponents()
        {
            // Unsubscribing first keeps status changes during teardown from starting
            // ConnectionLost or Reconnect.
            if (Device != null)
            {
                Device.ConnectionStatusChanged -= DeviceOnConnectionStatusChanged;
                Log("ConnectionStateChanged unsubscribed");
            }

            // Each component sits in its own try, so a failure in one does not stop the others
            // from being disposed; a field is set to null only when its disposal succeeds.
            try
            {
                if (Listener != null)
                {
                    await Listener.StopListening();
                    Listener.Dispose();
                    Listener = null;

                    Log("Listener stopped and disposed");
                }
            }
            catch (Exception ex)
            {
                LogError(false, "Listener related ex", ex);
            }

            try
            {
                _messageHandler?.Dispose();
                _messageHandler = null;

                Log("MessageHandler disposed");
            }
            catch (Exception ex)
            {

                LogError(false, "messageHandler related ex", ex);
            }

            try
            {
                _commandExecutor?.Dispose();
                _commandExecutor = null;

                Log("CommandExecutor disposed");
            }
            catch (Exception ex)
            {
                LogError(false, "commandExecutor related ex", ex);
            }
        }

        protected override async Task SendCommandInternal(string commandName, byte[] payload, TimeSpan timeout, CancellationToken ct)
        {
            _commandCts = CancellationTokenSource.CreateLinkedTokenSource(ct);
            var sendTask = _commandExecutor.SendCommand(commandName, payload, timeout, CommandCharacteristicId);
            // The infinite delay completes only when _commandCts is cancelled, by the caller's
            // token or by ConnectionLost. WhenAny returns whichever task finishes first, and the
            // outer await rethrows its exception: the executor's failure, or TaskCanceledException
            // from the delay. The timeout itself is enforced by the executor.
            await await Task.WhenAny(sendTask, Task.Delay(Timeout.Infinite, _commandCts.Token));
            _commandCts.Dispose();
            _commandCts = null;
        }

        public override async Task<IRawResponse> Read(TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken))
        {
            _readCts = CancellationTokenSource.CreateLinkedTokenSource(ct);
            // A default (zero) timeout becomes 10 seconds.
            if(timeout == default(TimeSpan))
                timeout = TimeSpan.FromSeconds(10);

            // A caller-supplied token is passed through unchanged; only when none is given does
            // the read use the linked source's token, which ConnectionLost can cancel.
            if (ct == default(CancellationToken))
                ct = _readCts.Token;

            var result = await Device.ReadAllCharacteristics(timeout, ct);
            var response = new BluetoothRawResponse(result);
            result = null;
            _readCts.Dispose();
            _readCts = null;
            return response;
        }

        public async Task<byte[]> ReadSpecificCharacteristic(string characteristicName)
        {
            // Passes straight through to the device, so this requires a connected channel; Device
            // is null before connect and after disconnect.
            return await Device.ReadSpecificCharacteristic(characteristicName);
        }

        private void DeviceOnConnectionStatusChanged(object sender, ConnectionStateChangedEventArgs e)
        {
            Log($"ConnectionStateChanged {e.Device.ConnectionStatus} - state {ConnectionState.ConnectionState}");

            // A Disconnected status is handled synchronously on the event thread, while any other
            // status queues Reconnect on the thread pool. Reconnect does nothing unless the state
            // is LostConnection.
            if (e.Device.ConnectionStatus == BluetoothConnectionStatus.Disconnected)
            {
                ConnectionLost();
            }
            else
            {
                Task.Run(Reconnect);
            }
        }

        protected override async Task OnAvailabilityChanged(RadioState eRadioState)
        {
            Log($"OnAvailabilityChanged {eRadioState} - state {ConnectionState.ConnectionState}");

            // Only a radio turning on starts a reconnect, and it is awaited inline here.
            if (eRadioState == RadioState.On)
                await Reconnect();
        }

        public override void OnDeviceWatcherAdded()
        {
            Log($"watcher OnAdded - state {ConnectionState.ConnectionState}");

            // This pre-check is done without the lock; Reconnect checks the state again under
            // Locker before acting.
            if (ConnectionState is ConnectionStates.LostConnectionState)
            {
                Task.Run(Reconnect);
            }
        }

        private void OnError(bool critical, Exception exception)
        {
            // Every listener and handler failure is reported with the same message, and the
            // callee's critical flag is passed through.
            LogError(critical, "Connection failure", exception);
        }
    }
}

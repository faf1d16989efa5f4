/*
 * Runs a Wi-Fi link to a device at a fixed IP address over two TCP connections: a response port
 * for commands and an event port. A single message handler is created per connect and shared by
 * the command executor and both listeners, so every response and event reaches OnDataReceived or
 * OnError. A connection watcher created during connect reports state changes. A non-Connected
 * report marks the channel as lost, and a later Connected report triggers a full disconnect and
 * reconnect. Disconnect tears everything down and nulls each field, so a later connect starts from
 * fresh objects.
 */
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Core.Communication.ConnectionStates;
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Core.Communication.DeviceChannels
{
    internal class WifiDeviceChannel : DeviceChannelBase
    {
        private readonly IWifiConnectionVerifier _connectionVerifier;
        private readonly IWifiDeviceInfo _deviceInfo;
        private readonly ITcpClientFactory _tcpClientFactory;
        private readonly IWifiCommandExecutorFactory _commandExecutorFactory;
        private readonly IMessageHandlerFactory _messageHandlerFactory;
        private readonly ITcpListenerFactory _tcpListenerFactory;
        private readonly ITcpConnectionWatcherFactory _tcpConnectionWatcherFactory;
        private readonly IPAddress _ipAddress;
        private IWifiCommandExecutor _commandExecutor;
        private ITcpListener _tcpListener;
        private ITcpListener _tcpEventsListener;
        private ITcpClient _tcpClient;
        private ITcpClient _eventTcpClient;
        private IMessageHandler<Common.Internal.Communication.Response.WifiMessage> _messageHandler;
        private ITcpConnectionWatcher _tcpConnectionWatcher;

        public override string ModelName { get; protected set; } = "S910";

        public WifiDeviceChannel(ITcpListenerFactory tcpListenerFactory, IWifiConnectionVerifier connectionVerifier,
            IWifiDeviceInfo deviceInfo, IRadioAvailabilityService wifiAvailabilityService,
            ITcpClientFactory tcpClientFactory, IWifiCommandExecutorFactory commandExecutorFactory,
            IMessageHandlerFactory messageHandlerFactory, ITcpConnectionWatcherFactory tcpConnectionWatcherFactory)
            : base(wifiAvailabilityService, deviceInfo)
        {
            _tcpListenerFactory = tcpListenerFactory;
            // IPAddress.Parse throws on a null or malformed Ip, so the channel can't be built
            // without a valid address.
            _ipAddress = IPAddress.Parse(deviceInfo.Ip);
            _connectionVerifier = connectionVerifier;
            _deviceInfo = deviceInfo;
            _tcpClientFactory = tcpClientFactory;
            _commandExecutorFactory = commandExecutorFactory;
            _messageHandlerFactory = messageHandlerFactory;
            _tcpConnectionWatcherFactory = tcpConnectionWatcherFactory;

            // A new channel starts in the disconnected state.
            ConnectionState = new DisconnectedState(this);
        }

        protected override async Task ConnectInternal(CancellationToken token)
        {
            // Verification runs before any socket exists, so a failure here leaves every
            // connection field unset.
            await _connectionVerifier.VerifyBeforeConnecting(_deviceInfo);
            
            _tcpClient = _tcpClientFactory.Create(new IPEndPoint(_ipAddress, AlrinorSdkConstants.DefaultDistoPort));

            // The same handler instance goes to the executor and both listeners, so replies and
            // events share one callback path.
            _messageHandler = _messageHandlerFactory.CreateWifi(OnDataReceived, OnError);
            _commandExecutor = _commandExecutorFactory.Create(_tcpClient, OnDataReceived, OnError, _messageHandler);

            _tcpListener = _tcpListenerFactory.Create("Response ", _tcpClient, _messageHandler, OnError);
            await _tcpListener.Connect();

            // The watcher starts only after the response listener has connected. If the event
            // listener then fails, the watcher is already running, and DisconnectInternal handles
            // that partly built state.
            _tcpConnectionWatcher = _tcpConnectionWatcherFactory.CreateWatcher(_ipAddress);
            _tcpConnectionWatcher.ConnectionStateChanged += TcpConnectionWatcherOnConnectionFailed;
            _tcpConnectionWatcher.StartWatching();

            // This is the second client, on the event port. It uses the same IP but a separate TCP
            // connection from the command client.
            _eventTcpClient = _tcpClientFactory.Create(new IPEndPoint(_ipAddress, AlrinorSdkConstants.DefaultDistoEventPort));
            _tcpEventsListener = _tcpListenerFactory.Create("Event ", _eventTcpClient, _messageHandler, OnError);
            await _tcpEventsListener.Connect();
        }

        /// <summary>
        /// async void, so an exception thrown from Disconnect or Connect here is reported through
        /// OnError instead of escaping. It reconnects only on a Connected report that follows a
        /// lost state; a repeated Connected report does nothing.
        /// </summary>
        private async void TcpConnectionWatcherOnConnectionFailed(object sender, WifiConnectionStateChangedArgs e)
        {
            if (e.ConnectionState == WifiConnectionState.Connected)
            {
                if (ConnectionState is LostConnectionState)
                {
                    ConnectionState.Next(false);
                    try
                    {
                        await Disconnect();
                        await Task.Delay(100);
                        await Connect();
                    }
                    catch (Exception exception)
                    {
                        OnError(false, exception);
                    }
                }
            }
            else
                ConnectionState = new LostConnectionState(this);
        }

        /// <summary>
        /// The critical flag is passed through unchanged. Reconnect failures from the watcher
        /// handler are always reported as non-critical.
        /// </summary>
        private void OnError(bool critical, Exception exception)
        {
            LogError(critical, "Connection failure", exception);
        }

        protected override async Task SendCommandInternal(string commandName, byte[] payload, TimeSpan timeout,
            CancellationToken ct)
        {
            await _commandExecutor.Send(commandName, payload, timeout, ct);
        }

        public override Task<IRawResponse> Read(TimeSpan timeSpan = default(TimeSpan),
            CancellationToken ct = default(CancellationToken))
        {
            // Always throws. Over Wi-Fi, data arrives only through the message handler callbacks.
            throw new Exception("Cant read through wifi");
        }

        protected override Task DisconnectInternal(bool disposing)
        {
            // The handler is unsubscribed before disposal, so a late state report can't start a
            // reconnect in the middle of teardown.
            if (_tcpConnectionWatcher != null)
            {
                _tcpConnectionWatcher.ConnectionStateChanged -= TcpConnectionWatcherOnConnectionFailed;
                _tcpConnectionWatcher.Dispose();
                _tcpConnectionWatcher = null;
            }

            // The executor is only dropped, not disposed. The client it wraps is disposed a few
            // lines below.
            _commandExecutor = null;
            Log("tcp handler disposed");

            // The null-conditional calls let teardown run after a partial connect or run twice.
            // Each field is set to null, so a second call does nothing.
            _messageHandler?.Dispose();
            _messageHandler = null;

            _tcpClient?.Dispose();
            _tcpClient = null;
            _eventTcpClient?.Dispose();
            _eventTcpClient = null;

            _tcpListener?.Dispose();
            _tcpListener = null;
            Log("tcp listener disposed");

            _tcpEventsListener?.Dispose();
            _tcpEventsListener = null;
            Log("tcp event listener disposed");

            // All teardown is synchronous, so the returned task is already complete.
            return Task.CompletedTask;
        }
    }
}

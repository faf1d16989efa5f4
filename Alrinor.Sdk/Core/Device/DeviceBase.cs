/*
 * Wraps a device channel as a typed device. It forwards channel errors and state changes, builds
 * command payloads and parses incoming data. Connect subscribes to channel data. Each packet is
 * then handled on a background task: it is split, passed through the subclass hooks, parsed with
 * the shared Context and finally raised as DataReceived unless a hook intercepts it. Commands are
 * sent through PayloadService and SendInternal, which fills in a default timeout. DisposeAsync
 * detaches the handlers once and disposes the channel.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Communication.Response;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Device.EventArgs;
using Alrinor.Sdk.Common.Public.Enums;
using Alrinor.Sdk.Core.Communication.DeviceChannels;
using NLog;

namespace Alrinor.Sdk.Core.Device
{
    /// <summary>
    /// T is the command set exposed through AvailableCommands. Watcher notifications are passed
    /// straight to the channel.
    /// </summary>
    internal abstract class DeviceBase<T> : IDevice<T>, IDeviceWatcherNotificationsReceiver where T : IDeviceCommands
    {
        #region Fields and privates
        protected readonly Logger Logger = LogManager.GetCurrentClassLogger();

        private readonly IResponseService _responseService;
        protected readonly DeviceChannelBase DeviceChannel;
        protected readonly IPayloadService PayloadService;

        /// <summary>
        /// Created on first access through Context and then reused by every background parse.
        /// </summary>
        private ResponseContext _context;
        
        /// <summary>
        /// Makes the IsDisposed check-and-set atomic, so only one DisposeAsync call goes on to
        /// detach handlers and dispose the channel.
        /// </summary>
        private readonly object _disposeLocker = new object();
        #endregion

        #region Ctor
        protected DeviceBase(IPayloadService payloadService, IResponseService responseService, DeviceChannelBase deviceChannel, T commands, IDeviceInfo deviceInfo)
        {
            PayloadService = payloadService;
            _responseService = responseService;
            DeviceChannel = deviceChannel;
            AvailableCommands = commands;
            Name = deviceInfo.Name;
            DeviceId = deviceInfo.DeviceId;
            // These two subscriptions last from construction until DisposeAsync. The DataReceived
            // subscription instead follows Connect and Disconnect.
            DeviceChannel.Error += OnDeviceChannelError;
            DeviceChannel.ConnectionStateChanged += OnDeviceChannelOnConnectionStateChanged;
        }
        #endregion

        #region Public properties
        /// <summary>
        /// Built from the channel's model name the first time it is read.
        /// </summary>
        public ResponseContext Context => _context ?? (_context = new ResponseContext(DeviceChannel.ModelName));
        public string Name { get; }
        public string ModelName => DeviceChannel.ModelName;
        public abstract bool CanRead { get; }
        public ConnectionType ConnectionType => DeviceChannel.ConnectionType;
        /// <summary>
        /// Unwraps the channel's state object down to its enum value.
        /// </summary>
        public ConnectionState ConnectionState => DeviceChannel.ConnectionState.ConnectionState;
        public string DeviceId { get; }
        #endregion

        #region Public events
        public event EventHandler<ConnectionErrorEventArgs> ErrorHandler;
        public event EventHandler<IResponse> DataReceived;
        public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;
        #endregion

        #region ICommandableDevice implementation
        /// <summary>
        /// Throws a plain Exception before touching the channel when CanRead is false. It parses
        /// with a new context rather than the shared Context.
        /// </summary>
        public async Task<IResponse> Read(TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken))
        {
            if (!CanRead)
                throw new Exception("This device doesn't support read");

            var context = new ResponseContext(DeviceChannel.ModelName);

            // The timeout is passed through unchanged here; only SendInternal substitutes the
            // default.
            var result = await DeviceChannel.Read(timeout, ct);

            return _responseService.Parse(result, context);
        }

        #endregion

        public async Task SendCommand(ICommand command, string[] parameters = null, TimeSpan timeout = default(TimeSpan),
            CancellationToken ct = default(CancellationToken))
        {
            // A null parameters argument becomes an empty array, so PreparePayload never receives
            // null from this overload. command.Value is the name sent to the channel.
            byte[] payload = PayloadService.PreparePayload(command, parameters ?? new string[] { });
            await SendInternal(command.Value, payload, timeout, ct);
        }
        
        public async Task SendCommand(ICommand command, TimeSpan timeout = default(TimeSpan),
            CancellationToken ct = default(CancellationToken))
        {
            byte[] payload = PayloadService.PreparePayload(command, new string[0]);
            await SendInternal(command.Value, payload, timeout, ct);
        }

        /// <summary>
        /// The same raw string is used both to build the payload and as the command name sent.
        /// </summary>
        public async Task SendCommand(string command, TimeSpan timeout = default(TimeSpan),
            CancellationToken ct = default(CancellationToken))
        {
            byte[] payload = PayloadService.PreparePayload(command, new string[0]);
            await SendInternal(command, payload, timeout, ct);
        }

        /// <summary>
        /// The setter is private because Connect may replace the value after construction.
        /// </summary>
        public T AvailableCommands { get; private set; }

        #region Connection
        public async Task<ConnectionResult> Connect()
        {
            var result = await DeviceChannel.Connect();
            if (result.Connected)
            {
                // When the connected model is reported as "D510", the command set becomes
                // default(T). For a reference type T that is null, so callers must check it.
                if (result.DeviceModel == "D510")
                {
                    AvailableCommands = default(T);
                }

                // Subscribed only on a successful connect; any earlier subscription is removed
                // first, so each packet is parsed once.
                DeviceChannel.DataReceived -= OnAsyncDataReceived;
                DeviceChannel.DataReceived += OnAsyncDataReceived;
            }

            return result;
        }

        public async Task Disconnect()
        {
            // Detaching first stops new packets from starting parses. Parses already running on
            // background tasks still finish.
            DeviceChannel.DataReceived -= OnAsyncDataReceived;
            await DeviceChannel.Disconnect();
        }

        private void OnDeviceChannelError(object sender, ConnectionErrorEventArgs e)
        {
            // Passes on the channel as sender, not this device.
            ErrorHandler?.Invoke(sender, e);
        }

        private void OnDeviceChannelOnConnectionStateChanged(object sender, ConnectionStateChangedEventArgs e)
        {
            ConnectionStateChanged?.Invoke(sender, e);
        }
        #endregion

        private void OnAsyncDataReceived(object sender, IRawResponse rawResponse)
        {
            // Runs without being awaited, so the channel's event returns at once. Pieces of one
            // packet are parsed in order, but separate packets can be parsed concurrently.
            Task.Run(async () =>
            {
                foreach (IRawResponse response in SplitResponsesIfNeeded(rawResponse))
                {
                    await ParseResponse(sender, response);
                }
            });
        }

        private async Task ParseResponse(object sender, IRawResponse rawResponse)
        {
            // Order matters: the raw hook may replace the response before parsing, and the parsed
            // hook runs before subscribers see anything.
            rawResponse = await TryHandleRawResponseInternally(rawResponse);

            var response = _responseService.Parse(rawResponse, Context);
            // A true result consumes the response and suppresses DataReceived.
            if (TryHandleParsedResponseInternally(response))
                return;

            DataReceived?.Invoke(sender, response);
        }

        /// <summary>
        /// By default returns the input unchanged. Overrides can rewrite or replace the raw
        /// response.
        /// </summary>
        protected virtual async Task<IRawResponse> TryHandleRawResponseInternally(IRawResponse rawResponse)
        {
            return await Task.FromResult(rawResponse);
        }

        protected async Task SendInternal(string commandName, byte[] payload, TimeSpan timeout = default(TimeSpan),
            CancellationToken ct = default(CancellationToken))
        {
            // TimeSpan.Zero equals default(TimeSpan), so an explicit zero timeout also becomes
            // DefaultCommandTimeout.
            var correctTimeout = timeout == default(TimeSpan)
                ? AlrinorSdkConstants.DefaultCommandTimeout
                : timeout;

            await DeviceChannel.SendCommand(commandName, payload, correctTimeout, ct);
        }

        /// <summary>
        /// By default yields a one-element sequence, so each packet is parsed once as a whole.
        /// </summary>
        protected virtual IEnumerable<IRawResponse> SplitResponsesIfNeeded(IRawResponse rawResponse)
        {
            return new[] { rawResponse };
        }

        /// <summary>
        /// By default returns false, so every parsed response reaches DataReceived.
        /// </summary>
        protected virtual bool TryHandleParsedResponseInternally(IResponse response)
        {
            return false;
        }

        #region Async Disposable
        public Task DisposeAsync()
        {
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return Task.CompletedTask;
                }

                IsDisposed = true;
            }

            // Detached outside the lock. Once IsDisposed is set, no second call can reach this
            // point.
            DeviceChannel.ConnectionStateChanged -= OnDeviceChannelOnConnectionStateChanged;
            DeviceChannel.Error -= OnDeviceChannelError;

            // The channel's dispose task is returned to the caller rather than awaited here.
            return DeviceChannel.DisposeAsync();
        }

        private bool IsDisposed { get; set; }
        #endregion

        #region IDeviceWatcherNotificationsReceiver
        public void OnDeviceWatcherAdded()
        {
            DeviceChannel.OnDeviceWatcherAdded();
        }

        public void OnDeviceWatcherRemoved()
        {
            DeviceChannel.OnDeviceWatcherRemoved();
        }
        #endregion

        public override string ToString()
        {
            // For example, Name "Scanner" and DeviceId "42" give "Scanner - 42".
            return Name + " - " + DeviceId;
        }
    }
}

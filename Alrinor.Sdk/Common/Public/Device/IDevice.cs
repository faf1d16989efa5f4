namespace Alrinor.Sdk.Common.Public.Device
{
    using System;
    using System.Runtime.InteropServices;
    using System.Threading;
    using System.Threading.Tasks;
    using Communication.Commands;
    using Communication.Response;
    using Device.EventArgs;
    using Enums;

    /// <summary>
    /// Public interface for <see cref="IDevice"/>.
    /// </summary>
    [ComVisible(true)]
    public interface IDevice
    {
        /// <summary>
        /// Event triggered if error during sending or receiving command hapend.
        /// </summary>
        event EventHandler<ConnectionErrorEventArgs> ErrorHandler;

        /// <summary>
        /// Event triggered when new data is available.
        /// </summary>
        event EventHandler<IResponse> DataReceived;

        /// <summary>
        /// Event triggered when connections state changed.
        /// </summary>
        event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged;

        /// <summary>
        /// Gets connection state.
        /// </summary>
        ConnectionState ConnectionState { get; }

        /// <summary>
        /// Gets <see cref="ConnectionType"/>.
        /// </summary>
        ConnectionType ConnectionType { get; }

        /// <summary>
        /// Gets device name.
        /// </summary>
        string Name { get; }

        /// <summary>
        /// Gets device model name.
        /// </summary>
        string ModelName { get; }

        /// <summary>
        /// Gets device id.
        /// </summary>
        string DeviceId { get; }

        /// <summary>
        /// Gets a value indicating whether the device supports reading.
        /// </summary>
        bool CanRead { get; }

        /// <summary>
        /// Connects to device.
        /// </summary>
        /// <returns>Connection result.</returns>
        Task<ConnectionResult> Connect();

        /// <summary>
        /// Disconnects from device.
        /// </summary>
        /// <returns>Task that is handling asynchronous operation.</returns>
        Task Disconnect();

        /// <summary>
        /// Reads data from device.
        /// </summary>
        /// <param name="timeout">Response timeout. Can be set to TimeSpan.Zero, if to proceed reading forever.</param>
        /// <param name="ct">Cancellation token to stop asynchronous operation.</param>
        /// <returns>A response.</returns>
        Task<IResponse> Read(TimeSpan timeout = default(TimeSpan), CancellationToken ct = default(CancellationToken));

        /// <summary>
        /// Sends command asynchronously.
        /// </summary>
        /// <param name="command">Command to send.</param>
        /// <param name="timeout">Command timeout. Can be set to TimeSpan.Zero, if to proceed execution forever.</param>
        /// <param name="cancellationToken">Cancellation token to stop asynchronous operation.</param>
        /// <returns>Task that is handling asynchronous operation.</returns>
        Task SendCommand(ICommand command, TimeSpan timeout = default(TimeSpan), CancellationToken cancellationToken = default(CancellationToken));

        /// <summary>
        /// Sends command asynchronously.
        /// </summary>
        /// <param name="command">Command to send.</param>
        /// <param name="timeout">Command timeout. Can be set to TimeSpan.Zero, if to proceed execution forever.</param>
        /// <param name="cancellationToken">Cancellation token to stop asynchronous operation.</param>
        /// <returns>Task that is handling asynchronous operation.</returns>
        Task SendCommand(string command, TimeSpan timeout = default(TimeSpan), CancellationToken cancellationToken = default(CancellationToken));

        /// <summary>
        /// Sends command asynchronously.
        /// </summary>
        /// <param name="command">Command to send.</param>
        /// <param name="parameters">Command parameters.</param>
        /// <param name="timeout">Command timeout. Can be set to TimeSpan.Zero, if to proceed execution forever.</param>
        /// <param name="cancellationToken">Cancellation token to stop asynchronous operation.</param>
        /// <returns>Task that is handling asynchronous operation.</returns>
        Task SendCommand(ICommand command, string[] parameters, TimeSpan timeout = default(TimeSpan), CancellationToken cancellationToken = default(CancellationToken));
    }
}

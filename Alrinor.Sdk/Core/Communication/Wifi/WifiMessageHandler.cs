/*
 * Groups Wi-Fi messages from one sender into a single response and passes every other message on
 * at once. A message whose UTF-8 text contains "204:#" opens a WifiTransmission. The next message
 * from the same sender is appended to it. The transmission's cancellation callback then hands the
 * combined bytes to _onDataReceived, or hands over the first part alone if no follow-up arrives
 * within five seconds. _currentTransmission is the only state kept between calls to NewMessage.
 */
namespace Alrinor.Sdk.Core.Communication.Wifi
{
    using System;
    using System.Threading.Tasks;
    using Alrinor.Sdk.Common.Internal.Communication;
    using Alrinor.Sdk.Common.Internal.Communication.Response;
    using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
    using Alrinor.Sdk.Common.Internal.Extensions;
    using NLog;

    internal class WifiMessageHandler : IMessageHandler<WifiMessage>, IDisposable, ITransmissionHandler
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly Action<WifiRawResponse, string> _onDataReceived;
        private readonly Action<bool, Exception> _onError;
        /// <summary>
        /// Set only from the opening "204:#" message until the callback clears it; while set, no
        /// new transmission can start.
        /// </summary>
        private WifiTransmission _currentTransmission;

        internal WifiMessageHandler(
            Action<WifiRawResponse, string> onDataReceived,
            Action<bool, Exception> onError)
        {
            _onDataReceived = onDataReceived;
            _onError = onError;
        }

        public void NewMessage(WifiMessage message)
        {
            try
            {
                if (_currentTransmission == null && IsImageTransmission(message))
                {
                    // The callback runs when the token is cancelled: by TryCancel below, by the
                    // five-second timeout, or by Dispose.
                    _currentTransmission = new WifiTransmission(message, () =>
                    {
                        // Returns early if the field has already been cleared, so a later
                        // cancellation delivers nothing twice.
                        if (_currentTransmission == null)
                        {
                            return;
                        }

                        // Read the sender and the gathered data before disposal and clearing.
                        var sender = _currentTransmission.Sender;
                        var confirmation = new WifiRawResponse(_currentTransmission.Data);

                        // Disposing here does not cancel again, because cancellation is already
                        // requested when this callback runs.
                        _currentTransmission.Dispose();
                        _currentTransmission = null;

                        TransmissionFinished?.Invoke(this, EventArgs.Empty);
                        Logger.Debug("New transmission finished");
                        _onDataReceived?.Invoke(confirmation, sender);
                    });
                }
                else if (_currentTransmission != null && IsNotMessageFromDifferentSender(message, _currentTransmission))
                {
                    _currentTransmission.Finish(message.Data);
                }
                else
                {
                    // Reached when no transmission is open and the message has no "204:#", or when
                    // another sender's message arrives mid-transmission; that message is delivered
                    // alone and the open transmission keeps waiting.
                    TransmissionFinished?.Invoke(this, EventArgs.Empty);
                    _onDataReceived?.Invoke(new WifiRawResponse(message.Data), message.Sender);
                    return;
                }

                // Right after the opening message Waiting is true, so the handler returns and
                // waits for the follow-up or the timeout.
                if (_currentTransmission.Waiting)
                {
                    return;
                }

                // After Finish, Waiting is false; Cancel runs the registered callback
                // synchronously, so the combined data is delivered during this call.
                _currentTransmission.TryCancel();
            }
            catch (Exception ex)
            {
                // Passes false and the value returned by Logger.LogAndThrow to the error callback.
                _onError?.Invoke(false, Logger.LogAndThrow(ex));
            }
        }

        private void DoDispose() => _currentTransmission?.Dispose();

        public event EventHandler TransmissionFinished;

        /// <summary>
        /// Only completes; no setup is needed before a transmission.
        /// </summary>
        public Task TransmissionStart(string command, TimeSpan timeout)
        {
            return Task.CompletedTask;
        }

        private static bool IsNotMessageFromDifferentSender(IMessage message, WifiTransmission currentTransmission)
            => currentTransmission == null || currentTransmission.Sender == message.Sender;

        private static bool IsImageTransmission(IMessage message)
            => message.Data.ToUtf8String().Contains("204:#");

        private bool IsDisposed { get; set; }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        protected virtual void Dispose(bool isDisposing)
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
                // Set even when isDisposing is false, so a later Dispose(true) releases nothing.
                this.IsDisposed = true;
            }
        }
    }
}

/*
 * Gathers incoming Bluetooth messages into a current transmission keyed by characteristic id and
 * turns each completed transmission into a raw response. A transmission is opened either by
 * TransmissionStart before a command is sent, or by NewMessage when data arrives with none open.
 * Each one is given SendResponse as its completion callback. SendResponse raises
 * TransmissionFinished, which releases a sender waiting for the reply, then passes the response to
 * the data callback and clears the current transmission. Failures are passed to the error callback
 * with false and the logged exception.
 */
using System;
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Communication.Response;
using Alrinor.Sdk.Common.Internal.Communication.Response.RawResponse;
using Alrinor.Sdk.Common.Internal.Extensions;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
    internal class BluetoothMessageHandler : IMessageHandler<BluetoothMessage>, IDisposable, ITransmissionHandler
    {
        /// <summary>
        /// Timeout for transmissions opened by NewMessage; TransmissionStart uses the caller's
        /// timeout instead.
        /// </summary>
        internal static readonly TimeSpan DefaultResponseTimeout =
            TimeSpan.FromMilliseconds(1000);
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly Action<BluetoothRawResponse> _onDataReceived;
        private readonly Action<bool, Exception> _onError;
        private BluetoothTransmission _currentTransmission;
        /// <summary>
        /// Pre-incremented at every creation, so the first transmission gets id 1; here the id only
        /// appears in debug log lines.
        /// </summary>
        private int _transmissionId;
        private readonly object _disposeLocker = new object();

        internal BluetoothMessageHandler(Action<BluetoothRawResponse> onDataReceived,
            Action<bool, Exception> onError)
        {
            _onDataReceived = onDataReceived;
            _onError = onError;
        }

        public async Task TransmissionStart(string command, TimeSpan timeout)
        {
            try
            {
                // Waits for the previous transmission's reply before replacing it, so a new
                // command does not cut off a reply that is still arriving.
                if (_currentTransmission != null)
                {
                    await _currentTransmission.AwaitResponse();
                }

                // SendResponse may already have cleared the field during the await, hence the
                // null-conditional; otherwise the old transmission is cancelled before being
                // replaced.
                _currentTransmission?.TryCancel();

                _currentTransmission = new BluetoothTransmission(timeout, SendResponse, ++_transmissionId)
                {
                    Command = command
                };
            }
            catch (Exception e)
            {
                _onError.Invoke(false, Logger.LogAndThrow(e, "", nameof(TransmissionStart)));
            }
        }

        private void SendResponse()
        {
            try
            {
                if (_currentTransmission == null) return;

                // With no data, neither the event nor the data callback fires, so a sender waiting
                // in the executor is not signalled by this transmission.
                if (_currentTransmission.Data.Any())
                {
                    var response = new BluetoothRawResponse(_currentTransmission.Data);
                    
                    // Raised before the data callback, so the waiting sender is released before
                    // the response is handed on.
                    TransmissionFinished?.Invoke(this, EventArgs.Empty);
                    
                    _onDataReceived?.Invoke(response);

                    Logger.Debug($"Transmission {_currentTransmission.TransmissionId} finished");

                }
                else
                {
                    Logger.Debug($"Transmission {_currentTransmission.TransmissionId} finished without message");
                }

                // Cleared in both branches so the next command or message opens a new
                // transmission.
                _currentTransmission.Dispose();
                _currentTransmission = null;
            }
            catch (Exception e)
            {
                _onError.Invoke(false, Logger.LogAndThrow(e, "", nameof(SendResponse)));
            }
        }

        public void NewMessage(BluetoothMessage message)
        {
            try
            {
                if (_currentTransmission == null)
                {
                    Logger.Debug("Transmission null, creating");
                    _currentTransmission = new BluetoothTransmission(DefaultResponseTimeout, SendResponse,
                        ++_transmissionId);
                }
                else
                {
                    // A repeat message on a characteristic already present means a new reply has
                    // begun: with messages on A, B, then A, the second A cancels the current
                    // transmission and starts a fresh one with the default timeout holding only
                    // that A.
                    if (_currentTransmission.Data.ContainsKey(message.CharacteristicId))
                    {
                        Logger.Debug("Contains key " + message.CharacteristicId + ", tryCancel");
                        _currentTransmission.TryCancel();
                        _currentTransmission = new BluetoothTransmission(DefaultResponseTimeout, SendResponse,
                            ++_transmissionId);
                    }
                }


                // Goes into whichever transmission is current after the checks above, including
                // one created just now.
                _currentTransmission.Add(message.KeyValuePair);
            }
            catch (Exception e)
            {
                _onError.Invoke(false, Logger.LogAndThrow(e, "", nameof(NewMessage)));
            }
        }

        public event EventHandler TransmissionFinished;

        public void DoDispose()
        {
            _currentTransmission?.Dispose();
        }


        private bool IsDisposed { get; set; }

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
                    // Only the first call with isDisposing true disposes the current transmission;
                    // IsDisposed is set in finally either way, so later calls do nothing.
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
    }
}

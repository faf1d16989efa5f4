/*
 * Sends a named command to a device over Bluetooth GATT and waits for the reply. SendCommand lets
 * one caller through at a time with a one-slot semaphore and tells the transmission handler a
 * command is starting. It then writes the payload to the chosen characteristic in pieces of at
 * most 230 bytes. Finally it waits, with the given timeout, on a reset event that the handler's
 * TransmissionFinished event sets.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using NLog;

namespace Alrinor.Sdk.Core.Communication.Bluetooth
{
    internal class BluetoothCommandExecutor : IBluetoothCommandExecutor, IDisposable
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Looked up by indexer in SendCommand, so an unknown characteristic id throws
        /// KeyNotFoundException, which is then logged and rethrown as a send failure.
        /// </summary>
        private readonly IDictionary<string, IGattCharacteristic> _characteristics;
        private readonly ITransmissionHandler _transmissionHandler;
        /// <summary>
        /// Only exists during a SendCommand call and is null otherwise, so a TransmissionFinished
        /// arriving between commands signals nothing.
        /// </summary>
        private ManualResetEvent _mre;
        /// <summary>
        /// Largest number of bytes sent in one GATT write.
        /// </summary>
        private const int PackageSize = 230;
        /// <summary>
        /// Keeps a single command in flight, because _mre is one shared field that a second caller
        /// would overwrite.
        /// </summary>
        private readonly SemaphoreSlim _semaphore = new SemaphoreSlim(1, 1);
        private readonly object _disposeLocker = new object();

        internal BluetoothCommandExecutor(IDictionary<string, IGattCharacteristic> characteristics,
            ITransmissionHandler transmissionHandler)
        {
            _characteristics = characteristics;
            _transmissionHandler = transmissionHandler;

            // Without this subscription nothing would set _mre and SendCommand would only ever end
            // by timeout; it is removed again in DoDispose.
            _transmissionHandler.TransmissionFinished += TransmissionFinished;
        }

        public async Task SendCommand(string commandName, byte[] payload, TimeSpan timeout, string characteristicId)
        {
            try
            {
                await _semaphore.WaitAsync();
                // The handler may first wait for the previous transmission's reply, so this comes
                // before any bytes are written.
                await _transmissionHandler.TransmissionStart(commandName, timeout);
                var commandCharacteristic = _characteristics[characteristicId];
                // Made before writing, so a reply that finishes while the payload is still being
                // written already sets it.
                _mre = new ManualResetEvent(false);
                await SendInChunks(payload, commandCharacteristic);
                await _mre.WaitOneAsync(timeout);
                commandCharacteristic = null;
            }
            catch (Exception e)
            {
                throw Logger.LogAndThrow(e, "Sending command failed", nameof(SendCommand));
            }
            finally
            {
                // Disposed and cleared while the semaphore is still held, so the next caller gets
                // a fresh event and a late finish signal finds null.
                _mre?.Dispose();
                _mre = null;
                _semaphore.Release();
            }
        }

        private static async Task SendInChunks(byte[] payload, IGattCharacteristic commandCharacteristic)
        {
            // For 500 bytes this is ceil(500 / 230) = 3 pieces of 230, 230 and 40 bytes; an empty
            // payload gives 0 pieces and nothing is written, though SendCommand still waits for a
            // reply.
            var packages = (int) Math.Ceiling(payload.Length / (double) PackageSize);
            
            for (var i = 0; i < packages; i++)
            {
                
                var dataSizeStart = i * PackageSize;
                var dataSizeStop = Math.Min(dataSizeStart + PackageSize, payload.Length);
                var dataToSend = new byte[dataSizeStop - dataSizeStart];

                Logger.Debug($"write package ({i + 1}/{packages}) of size {dataToSend.Length} - begin");
                
                Array.Copy(payload, dataSizeStart, dataToSend, 0, dataToSend.Length);

                // Each piece is awaited before the next starts, and the first status other than
                // Success stops the remaining pieces with a TransmissionFailedException.
                var statusResult = await commandCharacteristic.WriteValueAsync(dataToSend);

                if (statusResult != GattCommunicationStatus.Success)
                    throw Logger.LogAndThrow<TransmissionFailedException>(
                        $"Ble transmission failed with result {statusResult}", nameof(SendInChunks));

                Logger.Debug($"write package ({i + 1}/{packages}) of size {dataToSend.Length} - successfful");
            }
        }

        public void TransmissionFinished(object sender, EventArgs eventArgs)
        {
            // Null-conditional because the event can fire when no command is waiting.
            _mre?.Set();
        }

        private void DoDispose()
        {
            _mre?.Dispose();
            _transmissionHandler.TransmissionFinished -= TransmissionFinished;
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
                    // Only the first call with isDisposing true does any work; IsDisposed is set
                    // in finally either way, so every later call returns at once.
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

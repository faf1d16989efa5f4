/*
 * Wraps a Windows GattDeviceService, and Initialize must run before Characteristics or the indexer
 * contain anything. Initialize queries characteristics uncached, making up to ten attempts one
 * second apart. It keeps only those whose UUID matches a predefined characteristic and keys each
 * wrapper by that predefined Name. It also asks the session to keep the connection alive when
 * supported. Dispose turns that off and disposes the native service once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using NLog;
using Windows.Devices.Bluetooth;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using GattCommunicationStatus = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;

    sealed class GattDeviceServiceWrapper : IGattDeviceService, IDisposable
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Keys are predefined characteristic names, not UUIDs; two discovered characteristics that
        /// map to the same name make Add throw.
        /// </summary>
        public IDictionary<string, IGattCharacteristic> Characteristics { get; } = new Dictionary<string, IGattCharacteristic>();
        private readonly IEnumerable<IBluetoothCharacteristic> _predefinedCharacteristics;
        private readonly GattDeviceService _service;

        public GattDeviceServiceWrapper(GattDeviceService service, IEnumerable<IBluetoothCharacteristic> predefinedCharacteristics)
        {
            Logger.Debug($"CTOR {GetType().Name}:{GetHashCode()}");
            _service = service;
            _predefinedCharacteristics = predefinedCharacteristics;
        }


        /// <summary>
        /// Throws KeyNotFoundException for a name that was not discovered in Initialize.
        /// </summary>
        public IGattCharacteristic this[string id] => Characteristics[id];

        /// <summary>
        /// Discovers all characteristics within a GATT Service.
        /// </summary>
        public async Task Initialize()
        {
            GattCharacteristicsResult result = null;
            try
            {
                // The delay also follows the tenth failed attempt, so a service that never
                // succeeds costs about ten seconds of waiting before the status check below
                // throws.
                for (var i = 0; i < 10; i++)
                {
                    result = await _service.GetCharacteristicsAsync(BluetoothCacheMode.Uncached);
                    if (result.Status == GattCommunicationStatus.Success)
                        break;

                    await Task.Delay(1000);
                }
            }
            catch (Exception ex)
            {
                // Any exception from the query ends the attempts at once; the message includes the
                // last status seen, if any.
                throw Logger.LogAndThrow<BluetoothConnectionException>(
                    $"BLE characteristics query failed with exception {ex.Message}, status {result?.Status}" +
                    ", please remove device from Windows Bluetooth Settings", nameof(Initialize));
            }

            // After the loop, result is null only if no attempt completed, and a non-Success
            // status means all ten attempts failed.
            if (result == null || result.Status != GattCommunicationStatus.Success)
                throw Logger.LogAndThrow<BluetoothConnectionException>(
                    $"BLE characteristics query failed with status {result?.Status}" +
                    ", please remove device from Windows Bluetooth Settings", nameof(Initialize));

            if (_service.Session.CanMaintainConnection)
                _service.Session.MaintainConnection = true;

            // The predefined Uuid strings must equal the lowercase hyphenated Guid form to match.
            // If several predefined entries share a UUID, the first one's Name is used.
            foreach (var characteristic in from c in result.Characteristics.ToList()
                     where _predefinedCharacteristics.Any(characteristic => characteristic.Uuid == c.Uuid.ToString().ToLowerInvariant())
                     select new GattCharacteristicWrapper(c, _predefinedCharacteristics.First(pc => pc.Uuid == c.Uuid.ToString().ToLowerInvariant()).Name))
            {
                Characteristics.Add(characteristic.Id, characteristic);
            }
        }

        private bool IsDisposed { get; set; }

        private readonly object _disposeLocker = new object();

        public void Dispose() => Dispose(true);

        /// <summary>
        /// The lock and the finally block make disposal run at most once, even if DoDispose throws;
        /// a call with isDisposing false only marks the object disposed.
        /// </summary>
        private void Dispose(bool isDisposing)
        {
            lock (_disposeLocker)
                try
                {
                    if (IsDisposed || !isDisposing)
                        return;
                    DoDispose();
                }
                finally
                {
                    IsDisposed = true;
                }
        }

        /// <summary>
        /// MaintainConnection is cleared while the session is still usable, before the service that
        /// owns it is disposed.
        /// </summary>
        private void DoDispose()
        {
            if (_service.Session.CanMaintainConnection)
                _service.Session.MaintainConnection = false;

            _service.Dispose();

            Logger.Debug($"DISPOSED {GetType().Name}:{GetHashCode()}");
        }
    }
}

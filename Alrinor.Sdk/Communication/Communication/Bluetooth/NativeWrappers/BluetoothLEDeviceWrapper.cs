/*
 * Wraps a Windows BluetoothLEDevice behind the SDK's IBluetoothLEDevice interface and translates
 * native enums and results into SDK types. After construction, Initialize must run before anything
 * else. It looks up each predefined service by UUID with retries, initializes the service it
 * finds, and merges every found service's characteristics into the shared Characteristics
 * dictionary. It then requires the DistoService entry and reads the model name. The read methods,
 * DistoService and ModelName all depend on that state, pairing uses the native custom pairing API
 * with confirm-only consent, and Dispose releases the device and every found service once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public.Communication.Commands;
using Alrinor.Sdk.Common.Public.Exceptions.Bluetooth;
using NLog;
using Windows.Devices.Bluetooth;
using Windows.Devices.Enumeration;
using IGattDeviceService = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions.IGattDeviceService;
using BluetoothConnectionStatus = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.BluetoothConnectionStatus;
using BluetoothCacheMode = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.BluetoothCacheMode;
using NativeBluetoothCacheMode = Windows.Devices.Bluetooth.BluetoothCacheMode;
using NativeGattCommunicationStatus = Windows.Devices.Bluetooth.GenericAttributeProfile.GattCommunicationStatus;
using GattDeviceServicesResult = Windows.Devices.Bluetooth.GenericAttributeProfile.GattDeviceServicesResult;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    internal sealed partial class BluetoothLEDeviceWrapper : IBluetoothLEDevice
    {
        private readonly BluetoothLEDevice _device;
        private readonly IBluetoothServices _predefinedServices;
        /// <summary>
        /// Services found during Initialize, keyed by the predefined service's Name rather than its
        /// UUID; DistoService reads one entry from here.
        /// </summary>
        private readonly Dictionary<string, IGattDeviceService> _services = new Dictionary<string, IGattDeviceService>();
        /// <summary>
        /// Characteristics of all found services merged into one map, so a key that appears in two
        /// services makes Initialize throw on Dictionary.Add.
        /// </summary>
        public IDictionary<string, IGattCharacteristic> Characteristics { get; } = new Dictionary<string, IGattCharacteristic>();
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        /// <summary>
        /// Serializes Dispose so that concurrent calls run the disposal only once.
        /// </summary>
        private readonly object _disposeLocker = new object();
        /// <summary>
        /// Pairs each caller handler with the native handler attached to _device.
        /// </summary>
        private readonly TypedEventHandlerHelper<BluetoothLEDevice, object, ConnectionStateChangedEventArgs> _typedEventHandlerHelper = new TypedEventHandlerHelper<BluetoothLEDevice, object, ConnectionStateChangedEventArgs>();

        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="device"></param>
        /// <param name="predefinedServices"></param>
        internal BluetoothLEDeviceWrapper(BluetoothLEDevice device, IBluetoothServices predefinedServices)
        {
            Logger.Debug($"CTOR {GetType().Name}:{GetHashCode()}");
            _device = device;
            _predefinedServices = predefinedServices;
        }

        /// <summary>
        /// See base class.
        /// </summary>
        public BluetoothConnectionStatus ConnectionStatus => (BluetoothConnectionStatus)_device.ConnectionStatus;

        /// <summary>
        /// See base class.
        /// </summary>
        public event EventHandler<ConnectionStateChangedEventArgs> ConnectionStatusChanged
        {
            add { AddConnectionStatusChangedEventHandler(value); }
            remove { RemoveConnectionStatusChangedEventHandler(value); }
        }

        /// <summary>
        /// See base class.
        /// </summary>
        public ulong BluetoothAddress => _device.BluetoothAddress;

        /// <summary>
        /// See base class.
        /// </summary>
        public int BluetoothAddressType => (int)_device.BluetoothAddressType;

        /// <summary>
        /// See base class.
        /// </summary>
        public async Task<IReadOnlyDictionary<string, byte[]>> ReadAllCharacteristics(TimeSpan timeout, CancellationToken ct)
        {
            // The deadline is fixed from the wall clock at entry: with a 5 s timeout, reads may
            // start until 5 s after the call, and a read already started is awaited to completion.
            var endTime = DateTime.Now + timeout;
            Dictionary<string, byte[]> dict = new Dictionary<string, byte[]>();
            // Only characteristics flagged readable are tried, and keys come from the
            // Characteristics dictionary, so dict.Add never sees a duplicate.
            foreach (var characteristic in Characteristics.Where(kv => kv.Value.CharacteristicProperties.HasFlag(GattCharacteristicProperties.Read)))
            {
                // On cancellation or a passed deadline, the values read so far are returned
                // instead of throwing.
                if (ct.IsCancellationRequested || DateTime.Now > endTime)
                {
                    return dict;
                }
                var readData = await characteristic.Value.ReadValueAsync(BluetoothCacheMode.Uncached);
                // Failed reads are skipped without error, so a missing key means the read failed
                // or was never attempted.
                if (readData.Status == GattCommunicationStatus.Success)
                {
                    dict.Add(characteristic.Key, readData.Value);
                }
            }
            return dict;
        }

        /// <summary>
        /// See base class.
        /// </summary>
        public async Task<byte[]> ReadSpecificCharacteristic(string characteristicName)
        {
            // An unknown name and a failed read both yield an empty array, which callers cannot
            // tell apart from an empty value.
            if (!Characteristics.TryGetValue(characteristicName, out var characteristic))
            {
                return new byte[0];
            }
            var readData = await characteristic.ReadValueAsync(BluetoothCacheMode.Uncached);
            if (readData.Status == GattCommunicationStatus.Success)
            {
                return readData.Value;
            }
            return new byte[0];
        }

        /// <summary>
        /// Checks if the device is already paired
        /// </summary>
        /// <returns></returns>
        public bool IsPaired()
        {
            return _device.DeviceInformation.Pairing.IsPaired;
        }

        /// <summary>
        /// Pair with device
        /// </summary>
        /// <returns></returns>
        public async Task<bool> Pair()
        {
            DeviceInformationCustomPairing customPairing = _device.DeviceInformation.Pairing.Custom;
            // The handler is attached before PairAsync so that a confirm-only request raised
            // during pairing is accepted automatically; other pairing kinds are left unanswered.
            customPairing.PairingRequested += delegate (DeviceInformationCustomPairing sender, DevicePairingRequestedEventArgs args)
            {
                if (args.PairingKind == DevicePairingKinds.ConfirmOnly)
                    args.Accept();
            };

            var pairResult = await customPairing.PairAsync(DevicePairingKinds.ConfirmOnly);
            // AlreadyPaired counts as success, so Pair on an already paired device returns true.
            return pairResult.Status == DevicePairingResultStatus.Paired || pairResult.Status == DevicePairingResultStatus.AlreadyPaired;
        }

        /// <summary>
        /// Un-pair the device
        /// </summary>
        /// <returns></returns>
        public async Task<bool> Unpair()
        {
            var result = await _device.DeviceInformation.Pairing.UnpairAsync();
            // AlreadyUnpaired counts as success, so repeated calls return true.
            return result.Status == DeviceUnpairingResultStatus.Unpaired || result.Status == DeviceUnpairingResultStatus.AlreadyUnpaired;
        }

        /// <inheritdoc />
        public IGattDeviceService DistoService => _services.TryGetValue("DISTO_SERVICE", out var distoService) ? distoService : null;

        /// <inheritdoc />
        public string ModelName { get; private set; }

        /// <summary>
        /// Initializes all services and update the dictionaries for Services and Characteristics
        /// </summary>
        /// <returns></returns>
        public async Task Initialize()
        {
            // Services are probed in the order of the predefined dictionary, and a service the
            // device lacks (GetService returns null) is skipped rather than treated as an error.
            foreach (IBluetoothService service in _predefinedServices.Services.Values)
            {
                var actualService = await GetService(service.Uuid);
                if (actualService != null)
                {
                    await actualService.Initialize();
                    // Neither dictionary is cleared first, so a second call to Initialize throws
                    // here on the duplicate name.
                    _services.Add(service.Name, actualService);
                    foreach (var characteristic in actualService.Characteristics)
                    {
                        Characteristics.Add(characteristic.Key, characteristic.Value);
                    }
                }
            }
            // Only the DistoService entry is mandatory; without it the connection counts as failed
            // and ModelName stays unset.
            if (DistoService == null)
            {
                throw Logger.LogAndThrow<BluetoothConnectionException>("Disto service retrieval failed!");
            }
            // Runs last because GetModelName looks up characteristics that the loop above copied.
            ModelName = await GetModelName();
        }

        /// <summary>
        /// Retries the lookup up to retryCount times with a one-second pause after each failure, so
        /// with the default of 15 the wait can reach about 15 seconds before it throws.
        /// </summary>
        private async Task<IGattDeviceService> GetService(string uuid, int retryCount = 15)
        {
            GattDeviceServicesResult result = null;
            for (int i = 0; i < retryCount; i++)
            {
                // Uncached makes the query go to the device instead of using the system's stored
                // service list.
                result = await _device.GetGattServicesForUuidAsync(Guid.Parse(uuid), NativeBluetoothCacheMode.Uncached);
                if (result.Status == NativeGattCommunicationStatus.Success)
                {
                    break;
                }
                await Task.Delay(1000);
                Logger.Debug($"Retrieving Gatt Services failed with status {result.Status} on try number {i + 1} of {retryCount}");
            }
            // Nullable so that a retryCount of zero, which leaves result null, still reaches the
            // throw with a null status; the native status is cast to the SDK enum by value.
            var status = (GattCommunicationStatus?)result?.Status;
            if (status != GattCommunicationStatus.Success)
            {
                throw Logger.LogAndThrow(new BluetoothGattResponseException("Retrieving Gatt Services", status, result?.ProtocolError));
            }
            // A successful lookup with no matching service returns null, which Initialize treats
            // as absent; only the first match is wrapped, along with the predefined characteristic
            // definitions.
            var service = result.Services.FirstOrDefault();
            return service != null ? new GattDeviceServiceWrapper(service, _predefinedServices.Characteristics) : null;
        }

        private async Task<string> GetModelName()
        {
            try
            {
                var modelNameCharacteristic = GetModelNameCharacteristic();
                // When neither model characteristic exists, a fixed fallback model string is
                // returned without reading the device.
                if (modelNameCharacteristic == null)
                {
                    // Fallback device model detection
                    return "D810";
                }

                var readModelNameData = await modelNameCharacteristic.ReadValueAsync(BluetoothCacheMode.Uncached);

                if (readModelNameData.Status != GattCommunicationStatus.Success)
                {
                    throw Logger.LogAndThrow(new BluetoothGattResponseException("Retrieving device name", readModelNameData.Status, readModelNameData.ProtocolError));
                }

                // The raw bytes are decoded as UTF-8, with NUL padding removed and whitespace
                // trimmed before matching, so a padded value compares equal to its bare text.
                var modelName = readModelNameData.Value.ToUtf8String().Replace("\0", "").Trim();
                // Two known mis-flashed values map to fixed model strings, and any other text is
                // returned as read.
                switch (modelName)
                {
                    // Unintentionally wrong flashed device message 
                    case "0":  //{30 2C 34 20 20 20 20 20 20 20}
                        return "D510";
                    case "D210": //happens when D2 is flashed incorrectly without a prefix. Example {44 32 31 30 00 00 00 00 00 00}
                        return "D2";
                    default:
                        return modelName;
                }
            }
            catch (Exception ex)
            {
                // Every exception in the block, including the failed-read exception above, goes
                // through LogAndThrow with this message.
                throw Logger.LogAndThrow(ex, "Sending command failed");
            }
        }

        private IGattCharacteristic GetModelNameCharacteristic()
        {
            // If a device exposes both keys, the first one wins.
            if (Characteristics.TryGetValue("DS_MODEL_NAME", out var distoModelName))   // fortwo, fortwoSINGLE, allegro, vegas
            {
                return distoModelName;
            }
            if (Characteristics.TryGetValue("DI_MODEL_NUMBER", out var diModelNumber))  // reno
            {
                return diModelNumber;
            }
            return null;
        }

        /// <summary>
        /// DoDispose
        /// </summary>
        private void DoDispose()
        {
            // The device is disposed before its services, and the services follow dictionary
            // order.
            _device.Dispose();

            foreach (var service in _services.Values)
            {
                service.Dispose();
            }
            Logger.Debug($"DISPOSED {GetType().Name}:{GetHashCode()}");
        }

        private bool IsDisposed { get; set; }

        /// <summary>
        /// Dispose
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
        }

        /// <summary>
        /// Dispose
        /// </summary>
        private void Dispose(bool isDisposing)
        {
            lock (_disposeLocker)
            {
                try
                {
                    // A false isDisposing still marks the object disposed without releasing
                    // anything, because the finally block also runs on this return.
                    if (IsDisposed || !isDisposing)
                    {
                        return;
                    }
                    DoDispose();
                }
                finally
                {
                    // Set even when DoDispose throws, so a failed disposal is never attempted
                    // again.
                    IsDisposed = true;
                }
            }
        }

        private void AddConnectionStatusChangedEventHandler(EventHandler<ConnectionStateChangedEventArgs> value)
        {
            // The helper's Add returns the native handler to attach, which re-raises the event
            // with this wrapper as sender and the native args wrapped.
            _device.ConnectionStatusChanged +=
                _typedEventHandlerHelper.Add(value,
                    (sender, args) => value(this, new ConnectionStateChangedEventArgs(this, args)));
        }
    }
}

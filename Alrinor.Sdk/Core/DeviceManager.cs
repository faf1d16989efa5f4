/*
 * Combines several device observers into one manager that merges their device lists and starts or
 * stops their discovery together. It forwards observer errors and Wi-Fi and Bluetooth availability
 * changes as its own events. While scanning, a background task polls the merged list and announces
 * changes. Initialize wires up the radio services, StartScanning and StopScanning toggle discovery
 * around a CancellationTokenSource, and DisposeAsync tears everything down once.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Device.EventArgs;
using NLog;

namespace Alrinor.Sdk.Core
{
    internal class DeviceManager : IDeviceManagerInternal
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();
        private readonly IEnumerable<IDevicesObserver> _deviceObservers;
        private readonly IBluetoothAvailabilityService _bluetoothAvailabilityService;
        private readonly IWifiAvailabilityService _wifiAvailabilityService;
        /// <summary>
        /// Static, so the scanning check-and-set is serialized across all DeviceManager instances,
        /// while _cts itself belongs to each instance.
        /// </summary>
        private static readonly object Locker = new object();
        private CancellationTokenSource _cts;
        public event EventHandler<DeviceDiscoveryErrorEventArgs> DiscoveryError;
        public event EventHandler<AvailableDeviceListUpdatedEventArgs> AvailableDeviceListUpdated;
        public event EventHandler<InterfaceStateChangedArgs> InterfaceStateChanged;

        public DeviceManager(IEnumerable<IDevicesObserver> deviceObservers, IWifiAvailabilityService wifiAvailabilityService, IBluetoothAvailabilityService bluetoothAvailabilityService)
        {
            _deviceObservers = deviceObservers;
            _bluetoothAvailabilityService = bluetoothAvailabilityService;
            _wifiAvailabilityService = wifiAvailabilityService;
        }

        /// <summary>
        /// Lazily flattens every observer's list, so each enumeration queries the observers again
        /// rather than returning a snapshot.
        /// </summary>
        public IEnumerable<IDeviceInfo> AvailableDevices => _deviceObservers.Select(ob => ob.AvailableDevices).SelectMany(infos => infos);
        public bool IsBluetoothAvailable => _bluetoothAvailabilityService.Available;
        public bool IsWifiAvailable => _wifiAvailabilityService.Available;

        public async Task Initialize()
        {
            Logger.Info("Initializing DeviceManager started");
            // Each handler is attached before that service's Initialize is awaited, so an
            // availability change raised during initialization is already forwarded.
            _wifiAvailabilityService.AvailabilityChanged += RadioAvailabilityServiceOnAvailabilityChanged;
            await _wifiAvailabilityService.Initialize();
            Logger.Info("Initialized Wifi interface status watcher");
            _bluetoothAvailabilityService.AvailabilityChanged += RadioAvailabilityServiceOnAvailabilityChanged;
            await _bluetoothAvailabilityService.Initialize();
            Logger.Info("Initialized Bluetooth interface status watcher");
        }

        private bool IsDisposed { get; set; }


        private readonly object _disposeLocker = new object();

        public void StartScanning()
        {
            lock (Locker)
            {
                // A second call while scanning does nothing, so observers do not get duplicate
                // Error subscriptions and no second polling task starts.
                if (_cts != null)
                {
                    return;
                }

                _cts = new CancellationTokenSource();
            }

            _deviceObservers.ForEach(channel =>
            {
                channel.Error += OnDiscoveryError;
                channel.Observe();
            });

            Logger.Info("Discovery started");
            Task.Run(async () => await DeviceListEventRaiser(_cts.Token));
        }

        public void StopScanning()
        {
            lock (Locker)
            {
                if (_cts == null)
                {
                    return;
                }

                // Cancelling ends the polling task's pending Task.Delay, and clearing _cts lets a
                // later StartScanning begin a fresh session.
                _cts.Cancel();
                _cts.Dispose();
                _cts = null;
            }

            _deviceObservers.ForEach(channel =>
            {
                channel.Error -= OnDiscoveryError;
                channel.StopObserving();
            });

            Logger.Info("Discovery stopped");
        }

        private async Task DeviceListEventRaiser(CancellationToken ct)
        {
            try
            {
                // The first comparison happens only after two 5000 ms delays, giving observers
                // about ten seconds to collect devices.
                await Task.Delay(5000, ct);
                var oldDeviceInfoList = new List<IDeviceInfo>();

                while (!ct.IsCancellationRequested)
                {
                    await Task.Delay(5000, ct);

                    // SequenceEqual compares in order, so a reordering also counts as a change.
                    // Example: with an empty old list, finding two devices at the first check
                    // fires the event, and seeing the same two in the same order next time does
                    // not. Two empty lists compare equal, so nothing fires while no devices are
                    // found.
                    var isListChanged = !ct.IsCancellationRequested && !oldDeviceInfoList.SequenceEqual(AvailableDevices);
                    if (isListChanged)
                    {
                        AvailableDeviceListUpdated?.Invoke(this, new AvailableDeviceListUpdatedEventArgs(AvailableDevices));
                    }

                    oldDeviceInfoList = AvailableDevices.ToList();
                }
            }
            catch (TaskCanceledException)
            {
                // Reached when StopScanning or DisposeAsync cancels the token during a Task.Delay,
                // ending the loop quietly.
                Logger.Info("Discovery cancelled");
            }
            catch (Exception e)
            {
                var deviceDiscoveryException = Logger.LogAndThrow(e, "", "DeviceListEventRaiser");
                // The value returned by LogAndThrow is wrapped and surfaced through DiscoveryError
                // with this manager as sender. The polling loop has already been left and is not
                // restarted.
                OnDiscoveryError(this, new DeviceDiscoveryErrorEventArgs(deviceDiscoveryException));
            }
        }

        private void OnDiscoveryError(object sender, DeviceDiscoveryErrorEventArgs e)
        {
            DiscoveryError?.Invoke(sender, e);
        }

        private void RadioAvailabilityServiceOnAvailabilityChanged(object sender, AvailabilityEventArgs e)
        {
            InterfaceStateChanged?.Invoke(this, new InterfaceStateChangedArgs(e.RadioKind, e.RadioState));
        }

        public async Task DisposeAsync()
        {
            // Only the first call gets past this check; later or concurrent calls return
            // immediately.
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return;
                }

                IsDisposed = true;
            }

            _bluetoothAvailabilityService.AvailabilityChanged -= RadioAvailabilityServiceOnAvailabilityChanged;
            _bluetoothAvailabilityService.Dispose();
            _wifiAvailabilityService.AvailabilityChanged -= RadioAvailabilityServiceOnAvailabilityChanged;
            _wifiAvailabilityService.Dispose();
            // StopScanning also detaches OnDiscoveryError from each observer and stops it before
            // the observers are disposed.
            StopScanning();

            foreach (IDevicesObserver observer in _deviceObservers)
            {
                await observer.DisposeAsync();
            }
        }
    }
}

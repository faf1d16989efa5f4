/*
 * Tracks Bluetooth devices reported by two watchers, a filtered device watcher and an
 * advertisement watcher, and keeps one BluetoothDeviceInfo per device id in a list guarded by a
 * static lock. Watcher events are handed to the thread pool. There, added devices are checked by
 * name, created through the factory and given an online or invalid-license state, while removed
 * devices are marked online only if still paired. While observing, a background loop wakes at a
 * fixed interval and asks each device not marked to be skipped to check its own state. Observe and
 * StopObserving start and end this work through the cancellation source, and DisposeAsync stops
 * it, disposes every device and unhooks the handlers.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Communication;
using Alrinor.Sdk.Common.Internal.Device;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums;
using Alrinor.Sdk.Common.Internal.Discovery;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Internal.Factories;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Core.Communication.DeviceInfo;
using Alrinor.Sdk.Core.Device.State;
using Alrinor.Sdk.Core.Services;
using NLog;

namespace Alrinor.Sdk.Core.Device.Observers
{
    // ReSharper disable once ClassNeverInstantiated.Local
    internal class BluetoothDevicesObserver : IDevicesObserver, IAsyncDisposable
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        private readonly IDeviceNameValidator _nameValidator;
        private readonly IBluetoothProvider _bluetoothProvider;
        private readonly IDeviceWatcher _watcher;
        private readonly IBluetoothAvailabilityService _availabilityService;
        private readonly IDeviceFactory _deviceFactory;
        private readonly IAvailableDevicesFilteringService _devicesFilteringService;

        /// <summary>
        /// Holds every device seen since the last Observe, including ones whose state is not
        /// available; it is read and changed only while holding Locker.
        /// </summary>
        private readonly IList<BluetoothDeviceInfo> _allDevices = new List<BluetoothDeviceInfo>();
        private readonly IAdvertisementWatcher _advertisementWatcher;
        /// <summary>
        /// Non-null only while observing, so Observe and StopObserving both use it as the running
        /// flag.
        /// </summary>
        private CancellationTokenSource _cts;
        /// <summary>
        /// Static, so every instance of this class shares this one lock.
        /// </summary>
        private static readonly object Locker = new object();

        public BluetoothDevicesObserver(
            IDeviceNameValidator nameValidator,
            IBluetoothProvider bluetoothProvider,
            IDeviceWatcherFactory watcherFactory,
            IBluetoothAvailabilityService availabilityService,
            IDeviceFactory deviceFactory,
            IAvailableDevicesFilteringService devicesFilteringService)
        {
            _nameValidator = nameValidator;
            _bluetoothProvider = bluetoothProvider;
            _availabilityService = availabilityService;
            _deviceFactory = deviceFactory;
            _devicesFilteringService = devicesFilteringService;
            // Subscribed at construction rather than in Observe, so availability changes reach
            // known devices even while not observing; DisposeAsync unsubscribes it.
            availabilityService.AvailabilityChanged += AvailabilityServiceOnAvailabilityChanged;
            var filter = "System.Devices.DevObjectType:=5 AND System.Devices.Aep.ProtocolId:=\"{BB7BB05E-5972-42B5-94FC-76EAA7084D49}\"";
            _advertisementWatcher = watcherFactory.CreateAdvertisementWatcher();
            // Both watchers feed the same handler, so a device reported by both is matched by id
            // and kept only once.
            _advertisementWatcher.Added += WatcherOnAdded;
            _watcher = watcherFactory.CreateWatcher(filter, "All");
            _watcher.Added += WatcherOnAdded;
            _watcher.EnumerationCompleted += WatcherOnEnumerationCompleted;
            _watcher.Removed += WatcherOnRemoved;
        }

        private void WatcherOnEnumerationCompleted(object sender, object e)
        {
        }

        public event EventHandler<Common.Public.Device.EventArgs.DeviceDiscoveryErrorEventArgs> Error;

        public IEnumerable<IDeviceInfo> AvailableDevices
        {
            get
            {
                lock (Locker)
                {
                    // The filter is applied inside the lock, so callers enumerate a copy
                    // without holding the lock.
                    return _allDevices.Where(d => d.State.IsAvailable).ToList();
                }
            }
        }

        private void AvailabilityServiceOnAvailabilityChanged(object sender, AvailabilityEventArgs e)
        {
            lock (Locker)
            {
                // Every known device gets the service's current Available flag, not a value taken
                // from the event args.
                foreach (var d in new List<BluetoothDeviceInfo>(_allDevices))
                {
                    d.InterfaceOnline = _availabilityService.Available;
                }
            }
        }

        public void Observe()
        {
            // A second call while already running returns here, so no second monitor loop is
            // started and the watchers are not started again.
            if (_cts != null)
            {
                return;
            }
            lock (Locker)
            {
                // Devices from an earlier session are dropped and must be reported again by the
                // watchers.
                _allDevices.Clear();
            }
            Logger.Debug("Starting " + GetType().Name);
            _cts = new CancellationTokenSource();
            // The loop reads the token of the new source, so cancelling it in StopObserving ends
            // the loop at its next delay.
            Task.Run(() => Monitor(_cts.Token));
            _watcher.Start();
            _advertisementWatcher.Start();
        }

        public void StopObserving()
        {
            if (_cts == null)
            {
                return;
            }
            _cts.Cancel();
            _cts.Dispose();
            _cts = null;
            _advertisementWatcher.Stop();
            // Stop is called only when the device watcher is Started or EnumerationCompleted; in
            // any other status it is left as it is.
            if (_watcher.Status == DeviceWatcherStatus.Started ||
                _watcher.Status == DeviceWatcherStatus.EnumerationCompleted)
            {
                _watcher.Stop();
            }
        }

        private void WatcherOnAdded(object sender, Common.Internal.Device.NativeWrappers.EventArgs.DeviceWatcherAddedEventArgs args)
        {
            // Work runs off the watcher's event thread, so handlers for several events can run at
            // once; the lock around the list keeps lookup and insert atomic.
            Task.Run(()=>WatcherOnAddedSynchronized(args));
        }

        private void WatcherOnAddedSynchronized(Common.Internal.Device.NativeWrappers.EventArgs.DeviceWatcherAddedEventArgs args)
        {
            var name = args.DeviceInformation.Name;
            // Names the validator rejects are dropped before the list is searched or the lock is
            // taken.
            if (!_nameValidator.Validate(name))
            {
                return;
            }
            var id = args.DeviceInformation.Id;
            BluetoothDeviceInfo device;
            lock (Locker)
            {
                device = _allDevices.FirstOrDefault(d => d.DeviceId == id);
                if (device == null)
                {
                    // Applies only to ids not seen yet: a name of 9 characters returns without
                    // adding anything, and a later event with the full name adds the device. A
                    // known id with a short name still goes on to be marked online.
                    if (name.Length < 10)
                    {
                        // Below 10 characters, the name is not initialized 
                        return;
                    }
                    device = (BluetoothDeviceInfo) _deviceFactory.CreateBluetooth(id, name);
                    _allDevices.Add(device);
                    Logger.Debug($"Added new device {device}");
                }
                else
                {
                    Logger.Debug($"Added already discovered device {device}");
                }
            }
            // These flags and the new state are set outside the lock, on either the found or the
            // newly created device.
            device.InterfaceOnline = true;
            device.OnlineInDevicesObserver = true;
            device.OnDeviceWatcherAdded();
            // A device that fails the filtering check still stays in the list, but with an
            // InvalidLicenseState instead of an online state.
            if (!_devicesFilteringService.IsDeviceAllowed(device))
            {
                Logger.Error($"Device {device} not added due to no valid license");
                device.State = new InvalidLicenseState();
            }
            else
            {
                device.State = new OnlineDeviceState(device);
                Logger.Debug($"Device {device} added in state {device.State.GetType().Name}");
            }
        }

        private void WatcherOnRemoved(object sender, Common.Internal.Device.NativeWrappers.EventArgs.DeviceWatcherRemovedEventArgs args)
        {
            Task.Run(() => WatcherOnRemovedSynchronized(args));
        }

        private async Task WatcherOnRemovedSynchronized(Common.Internal.Device.NativeWrappers.EventArgs.DeviceWatcherRemovedEventArgs args)
        {
            BluetoothDeviceInfo device;
            lock (Locker)
            {
                // Ids never added, for example short-named ones, are ignored on removal.
                device = _allDevices.FirstOrDefault(d => d.DeviceId == args.DeviceInformationUpdate.Id);
                if (device == null)
                {
                    return;
                }
            }
            device.OnDeviceWatcherRemoved();
            Logger.Debug($"Device {device} removed in state {device.State.GetType().Name}");
            // The device stays in the list after removal; it only counts as online for this
            // observer if it is still paired.
            var isPaired = await _bluetoothProvider.IsPaired(device.DeviceId);
            device.OnlineInDevicesObserver = isPaired;
        }

        private async Task Monitor(CancellationToken ct)
        {
            while (!ct.IsCancellationRequested)
            {
                try
                {
                    // Cancellation makes the delay throw, which is how the loop ends between
                    // checks.
                    await Task.Delay(AlrinorSdkConstants.DefaultConnectionCheckInterval, ct);
                }
                catch (TaskCanceledException)
                {
                    // Task was cancelled due to task.delay --> stop monitoring
                    return;
                }
                try
                {
                    // Make list copy to not disturb enumeration while checking connection state (done by device state machines)
                    IEnumerable<BluetoothDeviceInfo> deviceInfos;
                    lock (Locker)
                    {
                        // Null entries and devices with SkipWhenCheckingState set are left out of
                        // the copy.
                        deviceInfos = new List<BluetoothDeviceInfo>(_allDevices.Where(d=>d?.SkipWhenCheckingState == false));    // NOLINT(false positive in Rider. Is OK)
                    }
                    foreach (var deviceInfo in deviceInfos)
                    {
                        deviceInfo.CheckState();
                    }
                }
                catch (Exception e)
                {
                    // An exception from any device's CheckState ends that round's pass, so the
                    // devices after it in the copy are not checked until the next interval.
                    Error?.Invoke(this, new Common.Public.Device.EventArgs.DeviceDiscoveryErrorEventArgs(Logger.LogAndThrow(e)));
                }
            }
        }

        public virtual async Task DisposeAsync()
        {
            // A separate lock, so only the first caller gets past this point even if several calls
            // overlap.
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return;
                }
                IsDisposed = true;
            }
            // Observing stops first, so the monitor loop is cancelled before the devices it checks
            // are disposed.
            StopObserving();
            // Walks a copy taken under the lock, since a handler already queued can still add to
            // the list.
            List<BluetoothDeviceInfo> devices;
            lock (Locker)
                devices = new List<BluetoothDeviceInfo>(_allDevices);
            foreach (var device in devices)
            {
                await device.DisposeAsync();
            }
            // The list is cleared only after every device in the copy has been disposed.
            lock (Locker)
                _allDevices.Clear();
            _advertisementWatcher.Added -= WatcherOnAdded;
            _watcher.Added -= WatcherOnAdded;
            _watcher.Removed -= WatcherOnRemoved;
            _availabilityService.AvailabilityChanged -= AvailabilityServiceOnAvailabilityChanged;
        }

        #region IDisposable implementation

        private readonly object _disposeLocker = new object();

        private bool IsDisposed { get; set; }

        #endregion
    }
}

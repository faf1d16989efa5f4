using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using NLog;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Internal.Discovery.Abstractions;
using Alrinor.Sdk.Common.Internal.Extensions;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Public.Device.EventArgs;
using Alrinor.Sdk.Core.Services;

namespace Alrinor.Sdk.Core.Device.Observers
{
    /// <summary>
    /// Generic observer that scans and monitor the availability of Wifi devices, the concrete type of the used <code>deviceInfo</code> data being defined through Generic <code>T</code> type parameter 
    /// </summary>
    internal abstract class WifiDevicesObserverBase<T> : IDevicesObserver, IAsyncDisposable where T : IWifiDeviceInfo
    {
        /// <summary>
        /// The filtering service that specify which devices are available and which are ignored
        /// </summary>
        private readonly IAvailableDevicesFilteringService _devicesFilteringService;

        /// <summary>
        /// The cancellation token source, used for runtime (dynamic) observers cancellation
        /// </summary>
        private CancellationTokenSource _cts;

        protected WifiDevicesObserverBase(IAvailableDevicesFilteringService devicesFilteringService)
        {
            _devicesFilteringService = devicesFilteringService;
        }

        /// <summary>
        /// Starts asynchronously the Wifi discovery/observation task.
        /// </summary>
        public void Observe()
        {
            // Calling Observe while already running is ignored, so at most one pair of scan and
            // monitor loops uses this instance.
            if (_cts != null)
                return;

            // Restarting begins with an empty list, so devices found before a stop must be
            // rediscovered.
            lock (_devices)
                _devices.Clear();
            Logger.Debug($"Starting {GetType().Name}");
            _cts = new CancellationTokenSource();

            // The delay token is passed to Task.Run so a stop requested before the task starts
            // skips it entirely; the monitor task is started without one and relies on its own
            // checks.
            Task.Run(async () => await Discover(_cts.Token), _cts.Token);
            Task.Run(async () => await Monitor(_cts.Token));
        }

        /// <summary>
        /// Stops  the observer/scanner task.
        /// </summary>
        public void StopObserving()
        {
            if (_cts == null)
                return;

            // Cancel comes before Dispose so the loops see the request; the field is then cleared
            // so a later Observe can start afresh.
            _cts.Cancel();
            _cts.Dispose();
            _cts = null;
        }

        /// <summary>
        /// Gets all available devices.
        /// </summary>
        /// <value>
        /// The available devices.
        /// </value>
        public IEnumerable<IDeviceInfo> AvailableDevices
        {
            get
            {
                lock (_devices)
                    return _devices.Cast<IDeviceInfo>().ToList();
            }
        }

        /// <summary>
        /// Used to notify about monitoring/scanning errors.
        /// </summary>
        public event EventHandler<DeviceDiscoveryErrorEventArgs> Error;

        /// <summary>
        /// The logger
        /// </summary>
        protected readonly Logger Logger = LogManager.GetCurrentClassLogger();

        /// <summary>
        /// Scan for available Wifi devices (Alrinor DNG lasers) method that must be implemented by the implementing concrete observer
        /// </summary>
        /// <param name="ct">The cancellation token, used for cancelling/stopping the observer</param>
        protected abstract Task Scan(CancellationToken ct);

        /// <summary>
        /// Checks whether the device discovered in the previous scan is still available. If device is no longer  available it will be removed 
        /// from the available devices list
        /// </summary>
        /// <param name="deviceInfo"></param>
        /// <returns></returns>
        protected abstract Task<bool> CheckConnection(T deviceInfo);

        /// <summary>
        /// Available Wifi DNG lasers
        /// </summary>
        private readonly IList<T> _devices = new List<T>();

        /// <summary>
        /// Discovery task - called with a fixed time interval until the observer is stopped
        /// </summary>
        /// <param name="ct">The ct.</param>
        private async Task Discover(CancellationToken ct)
        {
            // Periodically scans for available devices until the observer is stopped 
            while (!ct.IsCancellationRequested)
            {
                try
                {
                    // Delegate to concrete implementation a task that looks for Wifi DNG lasers
                    await Scan(ct).ConfigureAwait(false);
                }
                catch (Exception e)
                {
                    // The error event receives whatever LogAndThrow returns, so a failed scan is
                    // reported and the loop carries on with the next interval instead of ending
                    // discovery.
                    Error?.Invoke(this, new DeviceDiscoveryErrorEventArgs(Logger.LogAndThrow(e)));
                }

                // Delay between next scans
                try
                {
                    // Checking the token first avoids starting a delay that would only throw at
                    // once after a stop.
                    if (!ct.IsCancellationRequested)
                        await Task.Delay(AlrinorSdkConstants.DefaultDiscoveryInterval, ct).ConfigureAwait(false);
                }
                catch (TaskCanceledException)
                {
                    Logger.Debug($"{GetType().Name} cancelled");
                    // Leaving the loop here ends discovery without another scan once the observer
                    // is stopped during the wait.
                    break;
                }
            }
        }

        /// <summary>
        /// Monitoring task - called with a fixed time interval until the observers is stopped
        /// </summary>
        /// <param name="ct">The cancellation token</param>
        private async Task Monitor(CancellationToken ct)
        {
            // The initial half-second wait gives the first scan a head start before availability
            // checks begin; cancellation during this wait faults the monitor task, which is never
            // awaited.
            await Task.Delay(TimeSpan.FromMilliseconds(500), ct).ConfigureAwait(false);

            // Periodically checks the availability of the discovered devices
            while (!ct.IsCancellationRequested)
            {
                try
                {
                    // List of discovered Wifi device.  This is used in order to check if a 
                    // Wifi device is still available.  As the connection checking algorithm takes some time
                    // (in order to find out if device is connected) and the shared discovery list might change 
                    // during this period, we perform the connection checking on a copy of this list
                    List<T> devices;
                    lock (_devices)
                        devices = new List<T>(_devices);

                    // Iterating the copy keeps removals below and additions from a concurrent scan
                    // from breaking this enumeration.
                    foreach (T deviceInfo in devices)
                    {
                        // Each check is awaited in turn, so one pass takes as long as all checks
                        // together; a slow device delays the rest.
                        if (!await CheckConnection(deviceInfo).ConfigureAwait(false))
                        {
                            // If the device is no longer connected we remove it from the list of available devices, otherwise the 
                            // lists contents remains the same
                            // Observers are responsible for adding/removing Wifi  devices to their internal list
                            lock (_devices)
                                _devices.Remove(deviceInfo);
                        }
                    }
                }
                catch (Exception e)
                {
                    // A failing check aborts the remaining devices of this pass; they are checked
                    // again after the next interval.
                    Error?.Invoke(this, new DeviceDiscoveryErrorEventArgs(Logger.LogAndThrow(e)));
                }
                try
                {
                    if (!ct.IsCancellationRequested)
                        await Task.Delay(AlrinorSdkConstants.DefaultConnectionCheckInterval, ct).ConfigureAwait(false);
                }
                catch (TaskCanceledException)
                {
                    break;
                }
            }
        }

        /// <summary>
        /// Delegates to concrete implementer the action of adding a device deviceInfo found during discovery/monitoring. If the device is not yet in the discovered devices list the observer will raise a device available event
        /// </summary>
        /// <param name="deviceInfo">The deviceInfo.</param>
        protected void OnDeviceAdded(T deviceInfo)
        {
            // Duplicates are ignored, so a device seen on every scan is filtered and added only
            // once, and equality of T decides what counts as the same device.
            lock (_devices)
            {
                if (_devices.Contains(deviceInfo))
                    return;
            }

            // Check if connected device is allowed by filtering service    
            if (!_devicesFilteringService.IsDeviceAllowed(deviceInfo))
            {
                // A device refused by the filter is not remembered, so it is checked and logged
                // again on every scan that finds it.
                Logger.Error($"Device {deviceInfo.Name} not added due to no valid license");
                return;
            }

            lock (_devices)
            {
                if (!_devices.Contains(deviceInfo))
                    _devices.Add(deviceInfo);
            }
        }

        #region IDisposable Support

        private bool IsDisposed { get; set; }

        public virtual async Task DisposeAsync()
        {
            // The lock makes only the first caller perform disposal; later or concurrent calls
            // return at once.
            lock (_disposeLocker)
            {
                if (IsDisposed)
                    return;

                IsDisposed = true;
            }

            // The loops are stopped before the devices are disposed, limiting new additions while
            // the list is walked.
            StopObserving();

            List<T> devicesToDispose;
            lock (_devices)
                devicesToDispose = new List<T>(_devices);

            foreach (var device in devicesToDispose)
            {
                await device.DisposeAsync().ConfigureAwait(false);
            }
        }

        private readonly object _disposeLocker = new object();

        #endregion
    }
}

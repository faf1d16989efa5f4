using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Windows.Devices.Enumeration;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Abstractions;
using Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs;
using DeviceWatcherStatus = Alrinor.Sdk.Common.Internal.Device.NativeWrappers.Enums.DeviceWatcherStatus;

namespace Alrinor.Sdk.Communication.Communication.Bluetooth.NativeWrappers
{
    /// <summary>
    /// This base implementation assumes the existence of the serial number in the device id.
    /// If this is not the case it should be overwritten by a deriving class.
    /// </summary>
    internal abstract partial class DeviceWatcherWrapperBase : IDeviceWatcher
    {
        private readonly DeviceWatcher _deviceWatcher;
        protected readonly TypedEventHandlerHelper<DeviceWatcher, DeviceInformation, DeviceWatcherAddedEventArgs> AddedHandlerHelper = new TypedEventHandlerHelper<DeviceWatcher, DeviceInformation, DeviceWatcherAddedEventArgs>();
        private readonly TypedEventHandlerHelper<DeviceWatcher, DeviceInformationUpdate, DeviceWatcherUpdatedEventArgs> _updatedHandlerHelper = new TypedEventHandlerHelper<DeviceWatcher, DeviceInformationUpdate, DeviceWatcherUpdatedEventArgs>();
        private readonly TypedEventHandlerHelper<DeviceWatcher, object, object>  _enumerationCompletedHandlerHelper = new TypedEventHandlerHelper<DeviceWatcher, object, object>();
        private readonly TypedEventHandlerHelper<DeviceWatcher, object, object> _stoppedHandlerHelper = new TypedEventHandlerHelper<DeviceWatcher, object, object>();
        private readonly TypedEventHandlerHelper<DeviceWatcher, DeviceInformationUpdate, DeviceWatcherRemovedEventArgs> _removedHandlerHelper = new TypedEventHandlerHelper<DeviceWatcher, DeviceInformationUpdate, DeviceWatcherRemovedEventArgs>();

        protected DeviceWatcherWrapperBase(DeviceWatcher deviceWatcher, string name)
        {
            Name = name;
            _deviceWatcher = deviceWatcher;
        }

        /// <summary>
        /// Gets the device watcher status.
        /// </summary>
        public DeviceWatcherStatus Status => (DeviceWatcherStatus)_deviceWatcher.Status;

        /// <summary>
        /// Gets the device watcher name.
        /// </summary>
        public string Name { get; }

        /// <summary>
        /// Starts the watcher.
        /// </summary>
        public virtual Task Start()
        {
            // Discovery runs on the operating system side and results arrive through the events,
            // so handlers should be attached before starting or early additions are missed.
            _deviceWatcher.Start();

            // Returns an already completed task because the native start call is synchronous;
            // overrides may do asynchronous work.
            return Task.CompletedTask;
        }

        /// <summary>
        /// Stops the watcher.
        /// </summary>
        public virtual void Stop()
        {
            _deviceWatcher.Stop();
        }

        /// <summary>
        /// This implementation assumes the existence of the serial number in the device id.
        /// If this is not the case it should be overwritten by a deriving class.
        /// </summary>
        /// <returns>True when the name does not contain the serial number.</returns>
        protected virtual bool NameLacksSerialNumber(DeviceInformation args) => false;

        /// <summary>
        /// Finds all devices.
        /// </summary>
        public virtual Task<IEnumerable<object>> FindAllDevices()
        {
            // Always yields an empty sequence here; only discovery through Start and the Added
            // event reports devices unless a deriving class overrides this.
            return Task.FromResult(Enumerable.Empty<object>());
        }

        /// <summary>
        /// Triggered added event.
        /// </summary>
        public event EventHandler<DeviceWatcherAddedEventArgs> Added
        {
            add => AddAddedEventHandler(value);
            remove => RemoveAddedEventHandler(value);
        }

        /// <summary>
        /// Triggered updated event.
        /// </summary>
        public event EventHandler<DeviceWatcherUpdatedEventArgs> Updated
        {
            add => AddUpdatedEventHandler(value);
            remove => RemoveUpdatedEventHandler(value);
        }

        /// <summary>
        /// Triggered enumeration completed event.
        /// </summary>
        public event EventHandler<object> EnumerationCompleted
        {
            add => AddEnumerationCompletedEventHandler(value);
            remove => RemoveEnumerationCompletedEventHandler(value);
        }

        /// <summary>
        /// Triggered stopped event.
        /// </summary>
        public event EventHandler<object> Stopped
        {
            add => AddStoppedEventHandler(value);
            remove => RemoveStoppedEventHandler(value);
        }

        /// <summary>
        /// Triggered removed event.
        /// </summary>
        public event EventHandler<DeviceWatcherRemovedEventArgs> Removed
        {
            add => AddRemovedEvent(value);
            remove => RemoveRemovedEventHandler(value);
        }

        private void AddAddedEventHandler(EventHandler<DeviceWatcherAddedEventArgs> value)
        {
            // The typed helper keeps the native delegate created for this caller handler, so
            // removing the same caller handler later can detach the matching native delegate; a
            // fresh lambda could not be removed otherwise.
            _deviceWatcher.Added += AddedHandlerHelper.Add(value, (sender, args) =>
            {
                // Skipped devices are dropped here, per subscriber, before any wrapper is built;
                // with the default of false every discovered device is forwarded.
                if (!NameLacksSerialNumber(args))
                {
                    // Subscribers see this wrapper as sender and in the arguments, never the
                    // native watcher, so they stay independent of the Windows Runtime types.
                    value(this, new DeviceWatcherAddedEventArgs(this, new DeviceInformationWrapper(args)));
                }
            });
        }

        private void AddUpdatedEventHandler(EventHandler<DeviceWatcherUpdatedEventArgs> value)
        {
            _deviceWatcher.Updated += _updatedHandlerHelper.Add(value, (sender, args) =>
            {
                value(this, new DeviceWatcherUpdatedEventArgs(this, new DeviceInformationUpdateWrapper(args)));
            });
        }

        private void AddEnumerationCompletedEventHandler(EventHandler<object> value)
        {
            // Native arguments are passed through unchanged; only the sender is replaced with this
            // wrapper.
            _deviceWatcher.EnumerationCompleted += _enumerationCompletedHandlerHelper.Add(value, (sender, args) =>
            {
                value(this, args);
            });
        }

        private void AddStoppedEventHandler(EventHandler<object> value)
        {
            _deviceWatcher.Stopped += _stoppedHandlerHelper.Add(value, (sender, args) =>
            {
                value(this, args);
            });
        }

        private void AddRemovedEvent(EventHandler<DeviceWatcherRemovedEventArgs> value)
        {
            _deviceWatcher.Removed += _removedHandlerHelper.Add(value, (sender, args) =>
            {
                // Removal notifications carry only update information, hence the update wrapper
                // rather than a full device information wrapper.
                value(this, new DeviceWatcherRemovedEventArgs(this, new DeviceInformationUpdateWrapper(args)));
            });
        }
    }
}

/*
 * Shared identity for discovered devices: name, ID, connection kind and a Yeti flag, with the
 * device type fixed at construction. The device is created lazily through the factory, and watcher
 * notifications are forwarded to it once it exists. Equality and hashing use the same three
 * fields, so instances can act as keys in hash-based collections.
 */
using System;
using System.Threading.Tasks;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Common.Public;
using Alrinor.Sdk.Common.Public.Device;
using Alrinor.Sdk.Common.Internal.Factories;

namespace Alrinor.Sdk.Core.Communication.DeviceInfo
{
    internal abstract class DeviceInfoBase : IDeviceInfo, IEquatable<DeviceInfoBase>, IDeviceWatcherNotificationsReceiver
    {
        private readonly IDeviceFactory _deviceFactory;
        protected IDevice DeviceInternal;

        protected DeviceInfoBase(IDeviceFactory deviceFactory, string deviceId, string name,
          ConnectionType connectionType)
        {
            _deviceFactory = deviceFactory;
            DeviceId = deviceId;
            Name = name;
            // The check is a case-insensitive substring test, so "Unit-X4" or "x3 mini" both count
            // as Yeti. Name must not be null, because ToLowerInvariant is called on it.
            IsYeti = name.ToLowerInvariant().Contains("x4") || name.ToLowerInvariant().Contains("x3");
            ConnectionType = connectionType;
            // This must come last, since DetermineDeviceType reads both IsYeti and ConnectionType.
            DeviceType = DetermineDeviceType();
        }

        private DeviceType DetermineDeviceType()
        {
            // A Yeti name overrides the connection kind. Otherwise Bluetooth gives Bluetooth and any
            // Wi-Fi kind gives Wifi.
            return IsYeti
                ? DeviceType.Yeti
                : (ConnectionType == ConnectionType.Bluetooth ? DeviceType.Bluetooth : DeviceType.Wifi);
        }

        /// <summary>
        /// The null-conditional makes this a no-op until Device has been read once. After that, the
        /// device must implement IDeviceWatcherNotificationsReceiver, or the cast throws.
        /// </summary>
        public void OnDeviceWatcherAdded() => ((IDeviceWatcherNotificationsReceiver)DeviceInternal)?.OnDeviceWatcherAdded();

        public void OnDeviceWatcherRemoved() => ((IDeviceWatcherNotificationsReceiver)DeviceInternal)?.OnDeviceWatcherRemoved();

        public string Name { get; }
        public string DeviceId { get; }
        public ConnectionType ConnectionType { get; }
        public bool IsYeti { get; }

        public IDevice Device
        {
            // The factory runs on the first read and the result is cached, so later reads return
            // the same device.
            get { return DeviceInternal ?? (DeviceInternal = _deviceFactory.Create(this)); }
        }

        public DeviceType DeviceType { get; }

        public virtual Task DisposeAsync()
        {
            // The flag is tested and set under the lock, so only the first of several concurrent
            // calls goes on to dispose the device.
            lock (_disposeLocker)
            {
                if (IsDisposed)
                {
                    return Task.CompletedTask;
                }

                IsDisposed = true;
            }

            // A device that was never created, or that is not IAsyncDisposable, leaves nothing to
            // dispose.
            if (DeviceInternal is IAsyncDisposable disposableDevice)
            {
                return disposableDevice.DisposeAsync();
            }

            return Task.CompletedTask;
        }

        private bool IsDisposed { get; set; }
        private readonly object _disposeLocker = new object();

        public bool Equals(IDeviceInfo other)
        {
            var info = other as DeviceInfoBase;
            return info != null && Equals(info);
        }

        public bool Equals(DeviceInfoBase other)
        {
            if (ReferenceEquals(null, other))
            {
                return false;
            }

            if (ReferenceEquals(this, other))
            {
                return true;
            }

            // ConnectionType is not compared, and the string comparison is ordinal and
            // case-sensitive.
            return IsYeti == other.IsYeti && string.Equals(Name, other.Name) && string.Equals(DeviceId, other.DeviceId);
        }

        public override bool Equals(object obj)
        {
            if (ReferenceEquals(null, obj))
            {
                return false;
            }

            if (ReferenceEquals(this, obj))
            {
                return true;
            }

            // Unlike the typed overloads, this requires the exact same runtime type, so a hotspot
            // and an access-point info with equal fields are unequal here.
            if (obj.GetType() != GetType())
            {
                return false;
            }

            return Equals((DeviceInfoBase) obj);
        }

        public override int GetHashCode()
        {
            unchecked
            {
                // This hashes the same fields Equals compares, so equal instances hash alike, and
                // a null Name or DeviceId contributes 0.
                var hashCode = IsYeti.GetHashCode();
                hashCode = (hashCode * 397) ^ (Name?.GetHashCode() ?? 0);
                hashCode = (hashCode * 397) ^ (DeviceId?.GetHashCode() ?? 0);
                return hashCode;
            }
        }
    }
}

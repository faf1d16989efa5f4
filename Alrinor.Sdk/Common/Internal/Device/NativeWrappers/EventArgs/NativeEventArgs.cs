namespace Alrinor.Sdk.Common.Internal.Device.NativeWrappers.EventArgs
{
    using System;
    using Abstractions;

    internal class ConnectionStateChangedEventArgs : System.EventArgs
    {
        internal ConnectionStateChangedEventArgs(IBluetoothLEDevice device, object args)
        {
            Device = device;
        }

        public IBluetoothLEDevice Device { get; }
    }

    internal class DeviceWatcherAddedEventArgs : System.EventArgs
    {
        internal DeviceWatcherAddedEventArgs(object watcher, IDeviceInformation deviceInformation)
        {
            DeviceInformation = deviceInformation;
        }

        public IDeviceInformation DeviceInformation { get; }
    }

    internal class DeviceWatcherUpdatedEventArgs : System.EventArgs
    {
        internal DeviceWatcherUpdatedEventArgs(object watcher, IDeviceInformationUpdate deviceInformationUpdate)
        {
            DeviceInformationUpdate = deviceInformationUpdate;
        }

        public IDeviceInformationUpdate DeviceInformationUpdate { get; }
    }

    internal class DeviceWatcherRemovedEventArgs : System.EventArgs
    {
        internal DeviceWatcherRemovedEventArgs(object watcher, IDeviceInformationUpdate deviceInformationUpdate)
        {
            DeviceInformationUpdate = deviceInformationUpdate;
        }

        public IDeviceInformationUpdate DeviceInformationUpdate { get; }
    }

    internal class GattCharacteristicValueChangedEventArgs : System.EventArgs
    {
        internal GattCharacteristicValueChangedEventArgs(IGattCharacteristic characteristic, byte[] value, DateTimeOffset timestamp)
        {
            Characteristic = characteristic;
            Value = value;
            Timestamp = timestamp;
        }

        public IGattCharacteristic Characteristic { get; }

        public byte[] Value { get; }

        public DateTimeOffset Timestamp { get; }
    }
}

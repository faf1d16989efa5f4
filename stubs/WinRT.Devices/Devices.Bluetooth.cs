// Stand-in for Windows.Devices.Bluetooth and .GenericAttributeProfile (WinRT): this machine has no
// Bluetooth radio, so no device can be opened by its id or address (the lookup answers null, as the
// OS does for a device it cannot reach).
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Windows.Devices.Bluetooth.GenericAttributeProfile;
using Windows.Devices.Enumeration;
using Windows.Foundation;
using Windows.Storage.Streams;

namespace Windows.Devices.Bluetooth
{
    public enum BluetoothCacheMode
    {
        Uncached = 1,
    }

    public enum BluetoothConnectionStatus
    {
        Disconnected = 0,
        Connected = 1,
    }

    public enum BluetoothAddressType
    {
    }

    public sealed class BluetoothLEDevice : IDisposable
    {
        private BluetoothLEDevice()
        {
        }

        public string DeviceId { get; private set; }

        public ulong BluetoothAddress { get; private set; }

        public BluetoothAddressType BluetoothAddressType { get; private set; }

        public BluetoothConnectionStatus ConnectionStatus { get; private set; }

        public DeviceInformation DeviceInformation { get; private set; }

        public event TypedEventHandler<BluetoothLEDevice, object> ConnectionStatusChanged;

        public static Task<BluetoothLEDevice> FromIdAsync(string deviceId)
        {
            return Task.FromResult<BluetoothLEDevice>(null);
        }

        public static Task<BluetoothLEDevice> FromBluetoothAddressAsync(ulong bluetoothAddress)
        {
            return Task.FromResult<BluetoothLEDevice>(null);
        }

        public static string GetDeviceSelectorFromBluetoothAddress(ulong bluetoothAddress, BluetoothAddressType bluetoothAddressType)
        {
            return $"System.DeviceInterface.Bluetooth.DeviceAddress:=\"{bluetoothAddress:x12}\" AND System.Devices.Aep.Bluetooth.Le.AddressType:={(int)bluetoothAddressType}";
        }

        public Task<GattDeviceServicesResult> GetGattServicesForUuidAsync(Guid serviceUuid, BluetoothCacheMode cacheMode)
        {
            return Task.FromResult(new GattDeviceServicesResult(GattCommunicationStatus.Unreachable, new GattDeviceService[0]));
        }

        public void Dispose()
        {
        }
    }
}

namespace Windows.Devices.Bluetooth.GenericAttributeProfile
{
    public enum GattCommunicationStatus
    {
        Success = 0,
        Unreachable = 1,
        AccessDenied = 3,
    }

    [Flags]
    public enum GattCharacteristicProperties : uint
    {
        Read = 2,
        Notify = 16,
        Indicate = 32,
    }

    public enum GattClientCharacteristicConfigurationDescriptorValue
    {
        None = 0,
        Notify = 1,
        Indicate = 2,
    }

    public enum GattSessionStatus
    {
    }

    public sealed class GattDeviceServicesResult
    {
        internal GattDeviceServicesResult(GattCommunicationStatus status, IReadOnlyList<GattDeviceService> services)
        {
            Status = status;
            Services = services;
        }

        public GattCommunicationStatus Status { get; }

        public byte? ProtocolError { get; }

        public IReadOnlyList<GattDeviceService> Services { get; }
    }

    public sealed class GattCharacteristicsResult
    {
        internal GattCharacteristicsResult(GattCommunicationStatus status, IReadOnlyList<GattCharacteristic> characteristics)
        {
            Status = status;
            Characteristics = characteristics;
        }

        public GattCommunicationStatus Status { get; }

        public IReadOnlyList<GattCharacteristic> Characteristics { get; }
    }

    public sealed class GattSession
    {
        public bool CanMaintainConnection { get; }

        public bool MaintainConnection { get; set; }

        public GattSessionStatus SessionStatus { get; }
    }

    public sealed class GattDeviceService : IDisposable
    {
        private GattDeviceService()
        {
            Session = new GattSession();
        }

        public GattSession Session { get; }

        public Task<GattCharacteristicsResult> GetCharacteristicsAsync(BluetoothCacheMode cacheMode)
        {
            return Task.FromResult(new GattCharacteristicsResult(GattCommunicationStatus.Unreachable, new GattCharacteristic[0]));
        }

        public void Dispose()
        {
        }
    }

    public sealed class GattReadResult
    {
        internal GattReadResult(GattCommunicationStatus status, IBuffer value)
        {
            Status = status;
            Value = value;
        }

        public GattCommunicationStatus Status { get; }

        public IBuffer Value { get; }

        public byte? ProtocolError { get; }
    }

    public sealed class GattValueChangedEventArgs
    {
        internal GattValueChangedEventArgs(IBuffer characteristicValue, DateTimeOffset timestamp)
        {
            CharacteristicValue = characteristicValue;
            Timestamp = timestamp;
        }

        public IBuffer CharacteristicValue { get; }

        public DateTimeOffset Timestamp { get; }
    }

    public sealed class GattCharacteristic
    {
        private GattCharacteristic()
        {
        }

        public Guid Uuid { get; }

        public GattCharacteristicProperties CharacteristicProperties { get; }

        public GattDeviceService Service { get; }

        public event TypedEventHandler<GattCharacteristic, GattValueChangedEventArgs> ValueChanged;

        public Task<GattCommunicationStatus> WriteValueAsync(IBuffer value)
        {
            return Task.FromResult(GattCommunicationStatus.Unreachable);
        }

        public Task<GattReadResult> ReadValueAsync(BluetoothCacheMode cacheMode)
        {
            return Task.FromResult(new GattReadResult(GattCommunicationStatus.Unreachable, null));
        }

        public Task<GattCommunicationStatus> WriteClientCharacteristicConfigurationDescriptorAsync(GattClientCharacteristicConfigurationDescriptorValue clientCharacteristicConfigurationDescriptorValue)
        {
            return Task.FromResult(GattCommunicationStatus.Unreachable);
        }
    }
}

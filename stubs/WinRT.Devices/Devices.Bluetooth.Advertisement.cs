// Stand-in for Windows.Devices.Bluetooth.Advertisement (WinRT): without a Bluetooth radio the
// advertisement watcher starts and stops but receives no advertisement.
using System.Collections.Generic;
using System.Linq;
using Windows.Foundation;
using Windows.Storage.Streams;

namespace Windows.Devices.Bluetooth.Advertisement
{
    public sealed class BluetoothLEAdvertisementFilter
    {
    }

    public sealed class BluetoothLEAdvertisementDataSection
    {
        public BluetoothLEAdvertisementDataSection(byte dataType, IBuffer data)
        {
            DataType = dataType;
            Data = data;
        }

        public byte DataType { get; }

        public IBuffer Data { get; }
    }

    public sealed class BluetoothLEAdvertisement
    {
        private readonly List<BluetoothLEAdvertisementDataSection> _dataSections = new List<BluetoothLEAdvertisementDataSection>();

        public string LocalName { get; set; }

        public IReadOnlyList<BluetoothLEAdvertisementDataSection> GetSectionsByType(byte type)
        {
            return _dataSections.Where(s => s.DataType == type).ToList();
        }
    }

    public sealed class BluetoothLEAdvertisementReceivedEventArgs
    {
        internal BluetoothLEAdvertisementReceivedEventArgs(BluetoothLEAdvertisement advertisement, ulong bluetoothAddress)
        {
            Advertisement = advertisement;
            BluetoothAddress = bluetoothAddress;
        }

        public BluetoothLEAdvertisement Advertisement { get; }

        public ulong BluetoothAddress { get; }
    }

    public sealed class BluetoothLEAdvertisementWatcher
    {
        private bool _started;

        public BluetoothLEAdvertisementWatcher(BluetoothLEAdvertisementFilter advertisementFilter)
        {
        }

        public event TypedEventHandler<BluetoothLEAdvertisementWatcher, BluetoothLEAdvertisementReceivedEventArgs> Received;

        public void Start()
        {
            _started = true;
        }

        public void Stop()
        {
            _started = false;
        }
    }
}

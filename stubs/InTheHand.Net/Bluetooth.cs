// Stand-in for the InTheHand 32feet Bluetooth library (BluetoothAddress, BluetoothEndPoint,
// BluetoothClient, BluetoothRadio, RadioMode, BluetoothSecurity, BluetoothService): only the members
// that NorbeTia calls. The radio is read from Linux's /sys/class/bluetooth and /sys/class/rfkill; a
// machine without one reports none (BluetoothRadio.Default is null), and no Bluetooth socket stack is
// offered, so creating a BluetoothClient fails the way 32feet does without a supported stack.
using System;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Threading.Tasks;

namespace InTheHand.Net
{
    /// <summary>48-bit Bluetooth device address.</summary>
    public sealed class BluetoothAddress
    {
        private readonly ulong _address;

        public BluetoothAddress(ulong address) { _address = address & 0xFFFFFFFFFFFFUL; }

        /// <summary>Twelve upper-case hex digits without separators, e.g. 0011223344AA.</summary>
        public override string ToString() => _address.ToString("X12");

        public ulong ToUInt64() => _address;

        public override bool Equals(object obj) => obj is BluetoothAddress other && other._address == _address;

        public override int GetHashCode() => _address.GetHashCode();
    }

    /// <summary>Address, service class and RFCOMM port (0 = look the port up by service).</summary>
    public sealed class BluetoothEndPoint
    {
        public BluetoothEndPoint(BluetoothAddress address, Guid service, int port)
        {
            Address = address;
            Service = service;
            Port = port;
        }

        public BluetoothAddress Address { get; }
        public Guid Service { get; }
        public int Port { get; }
    }
}

namespace InTheHand.Net.Bluetooth
{
    public enum RadioMode
    {
        PowerOff = 0,
        Connectable = 1,
        Discoverable = 2,
    }

    public static class BluetoothService
    {
        /// <summary>Serial Port Profile service class.</summary>
        public static readonly Guid SerialPort = new Guid("00001101-0000-1000-8000-00805F9B34FB");
    }

    /// <summary>The local Bluetooth adapter (hciN) and its rfkill switch.</summary>
    public sealed class BluetoothRadio
    {
        private const string BluetoothClassPath = "/sys/class/bluetooth";
        private const string RfkillClassPath = "/sys/class/rfkill";
        private readonly string _name;

        private BluetoothRadio(string name) { _name = name; }

        /// <summary>The first adapter the system lists, or null when the machine has none.</summary>
        public static BluetoothRadio Default
        {
            get
            {
                if (!Directory.Exists(BluetoothClassPath)) return null;
                string hci = Directory.GetFileSystemEntries(BluetoothClassPath, "hci*")
                                      .Select(Path.GetFileName)
                                      .Where(n => !n.Contains(":"))
                                      .OrderBy(n => n, StringComparer.Ordinal)
                                      .FirstOrDefault();
                return hci == null ? null : new BluetoothRadio(hci);
            }
        }

        /// <summary>PowerOff while the adapter's rfkill switch blocks it; setting writes the switch.</summary>
        public RadioMode Mode
        {
            get
            {
                string soft = RfkillSwitch();
                if (soft == null) return RadioMode.Connectable;
                return File.ReadAllText(Path.Combine(soft, "soft")).Trim() == "1" ? RadioMode.PowerOff : RadioMode.Connectable;
            }
            set
            {
                string soft = RfkillSwitch() ?? throw new InvalidOperationException("Bluetooth radio " + _name + " has no rfkill switch.");
                File.WriteAllText(Path.Combine(soft, "soft"), value == RadioMode.PowerOff ? "1" : "0");
            }
        }

        private string RfkillSwitch()
        {
            string own = Path.Combine(BluetoothClassPath, _name);
            if (Directory.Exists(own))
            {
                string found = Directory.GetDirectories(own, "rfkill*").FirstOrDefault();
                if (found != null) return found;
            }
            if (!Directory.Exists(RfkillClassPath)) return null;
            return Directory.GetFileSystemEntries(RfkillClassPath, "rfkill*")
                            .FirstOrDefault(d => File.Exists(Path.Combine(d, "type")) &&
                                                 File.ReadAllText(Path.Combine(d, "type")).Trim() == "bluetooth");
        }
    }

    public static class BluetoothSecurity
    {
        /// <summary>Pairs with the device; without an adapter there is nobody to pair with.</summary>
        public static bool PairRequest(BluetoothAddress device, string pin)
        {
            if (device == null) throw new ArgumentNullException(nameof(device));
            if (BluetoothRadio.Default == null) return false;
            throw new PlatformNotSupportedException("No supported Bluetooth protocol stack found.");
        }
    }
}

namespace InTheHand.Net.Sockets
{
    /// <summary>A device found by an inquiry: its address and name.</summary>
    public sealed class BluetoothDeviceInfo
    {
        internal BluetoothDeviceInfo(BluetoothAddress address, string name)
        {
            DeviceAddress = address;
            DeviceName = name;
        }

        public BluetoothAddress DeviceAddress { get; }
        public string DeviceName { get; }
    }

    /// <summary>RFCOMM client. This stand-in offers no Bluetooth socket stack, so construction fails.</summary>
    public sealed class BluetoothClient : IDisposable
    {
        private Socket _client;

        public BluetoothClient()
        {
            throw new PlatformNotSupportedException("No supported Bluetooth protocol stack found.");
        }

        public Socket Client => _client;

        public bool Connected => _client != null && _client.Connected;

        /// <summary>Devices in range; without a Bluetooth socket stack an inquiry finds none.</summary>
        public BluetoothDeviceInfo[] DiscoverDevices() => new BluetoothDeviceInfo[0];

        public IAsyncResult BeginConnect(BluetoothEndPoint remoteEP, AsyncCallback requestCallback, object state)
        {
            if (remoteEP == null) throw new ArgumentNullException(nameof(remoteEP));
            throw new PlatformNotSupportedException("No supported Bluetooth protocol stack found.");
        }

        public NetworkStream GetStream()
        {
            if (!Connected) throw new InvalidOperationException("The BluetoothClient is not connected.");
            return new NetworkStream(_client, false);
        }

        public void Close() => Dispose();

        public void Dispose()
        {
            _client?.Close();
            _client = null;
        }
    }
}

// Stand-in for Windows.Devices.Enumeration (WinRT): without a Bluetooth radio a device watcher runs
// through its states and finds no device, and a search finds none.
using System;
using System.Collections.Generic;
using System.Threading.Tasks;
using Windows.Foundation;

namespace Windows.Devices.Enumeration
{
    public enum DeviceWatcherStatus
    {
        Created = 0,
        Started = 1,
        EnumerationCompleted = 2,
        Stopping = 3,
        Stopped = 4,
        Aborted = 5,
    }

    public enum DeviceInformationKind
    {
    }

    [Flags]
    public enum DevicePairingKinds : uint
    {
        ConfirmOnly = 1,
    }

    public enum DevicePairingResultStatus
    {
        Paired = 0,
        NotReadyToPair = 1,
        AlreadyPaired = 3,
    }

    public enum DeviceUnpairingResultStatus
    {
        Unpaired = 0,
        AlreadyUnpaired = 1,
        Failed = 4,
    }

    public sealed class DeviceInformation
    {
        internal DeviceInformation(string id, string name)
        {
            Id = id;
            Name = name;
            Pairing = new DeviceInformationPairing();
        }

        public string Id { get; }

        public string Name { get; }

        public DeviceInformationPairing Pairing { get; }

        public static DeviceWatcher CreateWatcher(string aqsFilter)
        {
            return new DeviceWatcher();
        }

        public static Task<IReadOnlyList<DeviceInformation>> FindAllAsync(string aqsFilter)
        {
            IReadOnlyList<DeviceInformation> found = new DeviceInformation[0];
            return Task.FromResult(found);
        }
    }

    public sealed class DeviceInformationUpdate
    {
        internal DeviceInformationUpdate(string id, DeviceInformationKind kind)
        {
            Id = id;
            Kind = kind;
            Properties = new Dictionary<string, object>();
        }

        public string Id { get; }

        public DeviceInformationKind Kind { get; }

        public IReadOnlyDictionary<string, object> Properties { get; }
    }

    public sealed class DeviceInformationPairing
    {
        internal DeviceInformationPairing()
        {
            Custom = new DeviceInformationCustomPairing();
        }

        public bool IsPaired { get; private set; }

        public DeviceInformationCustomPairing Custom { get; }

        public Task<DevicePairingResult> PairAsync()
        {
            // No radio: nothing can be paired.
            return Task.FromResult(new DevicePairingResult(DevicePairingResultStatus.NotReadyToPair));
        }

        public Task<DeviceUnpairingResult> UnpairAsync()
        {
            var status = IsPaired ? DeviceUnpairingResultStatus.Failed : DeviceUnpairingResultStatus.AlreadyUnpaired;
            return Task.FromResult(new DeviceUnpairingResult(status));
        }
    }

    public sealed class DeviceInformationCustomPairing
    {
        public event TypedEventHandler<DeviceInformationCustomPairing, DevicePairingRequestedEventArgs> PairingRequested;

        public Task<DevicePairingResult> PairAsync(DevicePairingKinds pairingKindsSupported)
        {
            // No radio: nothing can be paired, so no pairing is requested either.
            return Task.FromResult(new DevicePairingResult(DevicePairingResultStatus.NotReadyToPair));
        }
    }

    public sealed class DevicePairingRequestedEventArgs
    {
        internal DevicePairingRequestedEventArgs(DevicePairingKinds pairingKind)
        {
            PairingKind = pairingKind;
        }

        public DevicePairingKinds PairingKind { get; }

        internal bool Accepted;

        public void Accept()
        {
            Accepted = true;
        }
    }

    public sealed class DevicePairingResult
    {
        internal DevicePairingResult(DevicePairingResultStatus status)
        {
            Status = status;
        }

        public DevicePairingResultStatus Status { get; }
    }

    public sealed class DeviceUnpairingResult
    {
        internal DeviceUnpairingResult(DeviceUnpairingResultStatus status)
        {
            Status = status;
        }

        public DeviceUnpairingResultStatus Status { get; }
    }

    public sealed class DeviceWatcher
    {
        internal DeviceWatcher()
        {
            Status = DeviceWatcherStatus.Created;
        }

        public DeviceWatcherStatus Status { get; private set; }

        public event TypedEventHandler<DeviceWatcher, DeviceInformation> Added;

        public event TypedEventHandler<DeviceWatcher, DeviceInformationUpdate> Updated;

        public event TypedEventHandler<DeviceWatcher, DeviceInformationUpdate> Removed;

        public event TypedEventHandler<DeviceWatcher, object> EnumerationCompleted;

        public event TypedEventHandler<DeviceWatcher, object> Stopped;

        public void Start()
        {
            if (Status != DeviceWatcherStatus.Created && Status != DeviceWatcherStatus.Stopped && Status != DeviceWatcherStatus.Aborted)
            {
                throw new InvalidOperationException("Watcher already started");
            }
            Status = DeviceWatcherStatus.Started;
            // No radio: the enumeration ends at once without a device.
            Status = DeviceWatcherStatus.EnumerationCompleted;
            EnumerationCompleted?.Invoke(this, null);
        }

        public void Stop()
        {
            if (Status != DeviceWatcherStatus.Started && Status != DeviceWatcherStatus.EnumerationCompleted)
            {
                throw new InvalidOperationException("Watcher not started");
            }
            Status = DeviceWatcherStatus.Stopping;
            Status = DeviceWatcherStatus.Stopped;
            Stopped?.Invoke(this, null);
        }
    }
}

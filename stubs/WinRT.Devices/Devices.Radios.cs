// Stand-in for Windows.Devices.Radios (WinRT): access to the radios is allowed, but this machine has
// no radio, so the list of radios is empty.
using System.Collections.Generic;
using System.Threading.Tasks;
using Windows.Foundation;

namespace Windows.Devices.Radios
{
    public enum RadioAccessStatus
    {
        Unspecified = 0,
        Allowed = 1,
        DeniedByUser = 2,
        DeniedBySystem = 3,
    }

    public enum RadioKind
    {
        Other = 0,
        WiFi = 1,
        MobileBroadband = 2,
        Bluetooth = 3,
        FM = 4,
    }

    public enum RadioState
    {
        Unknown = 0,
        On = 1,
        Off = 2,
        Disabled = 3,
    }

    public sealed class Radio
    {
        private Radio(RadioKind kind, RadioState state)
        {
            Kind = kind;
            State = state;
        }

        public RadioKind Kind { get; }

        public RadioState State { get; }

        public event TypedEventHandler<Radio, object> StateChanged;

        public static Task<RadioAccessStatus> RequestAccessAsync()
        {
            return Task.FromResult(RadioAccessStatus.Allowed);
        }

        public static Task<IReadOnlyList<Radio>> GetRadiosAsync()
        {
            IReadOnlyList<Radio> radios = new Radio[0];
            return Task.FromResult(radios);
        }
    }
}

// Stand-in for Windows.Devices.Radios (WinRT): access to the radios is allowed; the radios are the
// machine's Wi-Fi and Bluetooth rfkill switches (/sys/class/rfkill), off while a switch blocks them.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using Windows.Foundation;

namespace Windows.Devices.Radios
{
    public enum RadioAccessStatus
    {
        Allowed = 1,
    }

    public enum RadioKind
    {
        WiFi = 1,
        Bluetooth = 3,
    }

    public enum RadioState
    {
        On = 1,
        Off = 2,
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
            const string rfkill = "/sys/class/rfkill";
            var radios = new List<Radio>();
            if (Directory.Exists(rfkill))
            {
                foreach (var entry in Directory.GetFileSystemEntries(rfkill, "rfkill*").OrderBy(d => d, StringComparer.Ordinal))
                {
                    var type = File.ReadAllText(Path.Combine(entry, "type")).Trim();
                    if (type != "wlan" && type != "bluetooth") continue;
                    var blocked = File.ReadAllText(Path.Combine(entry, "soft")).Trim() == "1" || File.ReadAllText(Path.Combine(entry, "hard")).Trim() == "1";
                    radios.Add(new Radio(type == "wlan" ? RadioKind.WiFi : RadioKind.Bluetooth, blocked ? RadioState.Off : RadioState.On));
                }
            }
            return Task.FromResult<IReadOnlyList<Radio>>(radios);
        }
    }
}

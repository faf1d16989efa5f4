using System.Linq;
using System.Text.RegularExpressions;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;

namespace Alrinor.Sdk.Common.Internal.Device.DeviceValidators
{
    /// <summary>
    /// Bluetooth discovery offers DISTO, Yeti, Cyclops and the other supported devices: a name is
    /// valid when any configured pattern of these matches.
    /// </summary>
    internal class BluetoothDeviceNameValidator : IDeviceNameValidator
    {
        private readonly IConfigurationInternal _configuration;

        public BluetoothDeviceNameValidator(IConfigurationInternal configuration)
        {
            _configuration = configuration;
        }

        public bool Validate(string name)
        {
            return name != null && _configuration.DistoPatterns
                .Concat(_configuration.YetiPatterns)
                .Concat(_configuration.OtherDevicesPatterns)
                .Select(p => new Regex(p)).Any(r => r.IsMatch(name));
        }
    }
}

/*
 * Decides whether a network name matches any regular expression in the configuration's
 * DistoPatterns, through the IDeviceNameValidator contract.
 */
using System.Linq;
using System.Text.RegularExpressions;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Configuration;

namespace Alrinor.Sdk.Common.Internal.Device.DeviceValidators
{
    internal class HsWifiDeviceNameValidator : IDeviceNameValidator
    {
        private readonly IConfigurationInternal _configuration;

        public HsWifiDeviceNameValidator(IConfigurationInternal configuration)
        {
            _configuration = configuration;
        }

        public bool Validate(string ssid)
        {
            // The patterns are compiled again on each call, and an empty pattern list makes the
            // result false.
            return _configuration.DistoPatterns.Select(p => new Regex(p)).Any(r => r.IsMatch(ssid));
        }
    }
}

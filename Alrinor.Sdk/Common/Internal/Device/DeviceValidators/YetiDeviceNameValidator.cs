/*
 * Checks a response string against the configuration's YetiPatterns regular expressions and
 * returns true when at least one of them matches, as an IDeviceNameValidator.
 */
using System.Linq;
using System.Text.RegularExpressions;
using Alrinor.Sdk.Common.Internal.Device.Abstractions;
using Alrinor.Sdk.Configuration;

namespace Alrinor.Sdk.Common.Internal.Device.DeviceValidators
{
    internal class YetiDeviceNameValidator : IDeviceNameValidator
    {
        private readonly IConfigurationInternal _configuration;

        public YetiDeviceNameValidator(IConfigurationInternal configuration)
        {
            _configuration = configuration;
        }

        public bool Validate(string response)
        {
            // Matching stops at the first pattern that matches, and with no patterns configured
            // the result is false.
            return _configuration.YetiPatterns.Select(p => new Regex(p)).Any(r => r.IsMatch(response));
        }
    }
}

using System.Linq;
using System.Text.RegularExpressions;
using Alrinor.Sdk.Common.Internal;
using Alrinor.Sdk.Common.Internal.Services;
using Alrinor.Sdk.Common.Public.Device;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// Offers a device only when a licence allows its type: the other makers' devices need their
    /// licence, all others the SDK licence.
    /// </summary>
    internal class AvailableDevicesFilteringService : IAvailableDevicesFilteringService
    {
        private readonly ILicenseService _licenseService;
        private readonly IConfigurationInternal _configuration;

        public AvailableDevicesFilteringService(ILicenseService licenseService, IConfigurationInternal configuration)
        {
            _licenseService = licenseService;
            _configuration = configuration;
        }

        public bool IsDeviceAllowed(IDeviceInfo device)
        {
            var isOtherDevice = _configuration.OtherDevicesPatterns.Any(p => Regex.IsMatch(device.Name ?? string.Empty, p));
            return isOtherDevice ? _licenseService.EltezaLicenseKeyValid : _licenseService.AlrinorLicenseKeyValid;
        }
    }
}

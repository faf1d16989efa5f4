using System.Collections.Generic;
using System.Linq;
using Alrinor.Sdk.Common.Internal.Services;
using NLog;

namespace Alrinor.Sdk.Core.Services.Implementation
{
    /// <summary>
    /// Stand-in for the SDK maker's licence key check: the keys are encoded and encrypted with the
    /// maker's key material, which this project does not have, so no key can be verified and every
    /// key is refused. Devices that need a licence are therefore never offered, and updates are
    /// refused.
    /// </summary>
    internal class LicenseService : ILicenseService
    {
        private static readonly Logger Logger = LogManager.GetCurrentClassLogger();

        public void SetLicenses(IEnumerable<string> licenses)
        {
            var keyCount = (licenses ?? Enumerable.Empty<string>()).Count(k => !string.IsNullOrWhiteSpace(k));
            Logger.Warn($"{keyCount} licence key(s) refused: they cannot be verified here");
            AlrinorLicenseKeyValid = false;
            EltezaLicenseKeyValid = false;
            UpdateLicenseKeyValid = false;
            UpdateInternLicenseKeyValid = false;
        }

        public bool AlrinorLicenseKeyValid { get; private set; }

        public bool EltezaLicenseKeyValid { get; private set; }

        public bool UpdateLicenseKeyValid { get; private set; }

        public bool UpdateInternLicenseKeyValid { get; private set; }
    }
}

using System;
using System.Linq;

namespace LicenseCore
{
    /// <summary>
    /// An application licence from the licence file: valid only on the device whose serial number
    /// it names and for the applications it lists.
    /// </summary>
    internal class LicenseCore2
    {
        private readonly ControlValues licenseFile;

        public LicenseCore2(ControlValues licenseFile, string applicationId, string hostSerialNumber)
        {
            if (!string.Equals(licenseFile.GetValue("HostSerial"), hostSerialNumber, StringComparison.OrdinalIgnoreCase))
            {
                throw new LicenseException("The licence file is not for the device " + hostSerialNumber + ".");
            }

            if (!licenseFile.GetList("Applications").Contains(applicationId, StringComparer.OrdinalIgnoreCase))
            {
                throw new LicenseException("The application " + applicationId + " is not licensed on this device.");
            }

            this.licenseFile = licenseFile;
            ApplicationId = applicationId;
            HostSerialNumber = hostSerialNumber;
        }

        public string ApplicationId { get; private set; }

        public string HostSerialNumber { get; private set; }

        public bool IsSensorDriverAllowed(string sensorModel)
        {
            return licenseFile.GetList("Drivers").Contains(sensorModel, StringComparer.OrdinalIgnoreCase);
        }

        public bool IsGNSSAdvancedAllowed()
        {
            return string.Equals(licenseFile.GetValue("GNSSAdvanced"), "true", StringComparison.OrdinalIgnoreCase);
        }

        public bool IsTotalStationAdvancedAllowed()
        {
            return string.Equals(licenseFile.GetValue("TotalStationAdvanced"), "true", StringComparison.OrdinalIgnoreCase);
        }
    }
}

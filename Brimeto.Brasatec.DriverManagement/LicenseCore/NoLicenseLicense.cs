using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverManagement;

namespace LicenseCore
{
    /// <summary>
    /// The licence of an application on the allow-list, which needs no licence file: what it may
    /// use is what LicenseDirector lists for its application id.
    /// </summary>
    internal class NoLicenseLicense : IApplicationLicense
    {
        public NoLicenseLicense(string applicationId, string hostSerialNumber)
        {
            ApplicationId = applicationId;
            HostSerialNumber = hostSerialNumber;
        }

        public string ApplicationId { get; private set; }

        public string HostSerialNumber { get; private set; }

        public bool IsSensorDriverAllowed(string sensorModel)
        {
            return !LicenseDirector.NeedsLicenseCheck(ApplicationId, sensorModel);
        }

        public bool IsGNSSAdvancedAllowed()
        {
            return LicenseDirector.IsGNSSAdvancedAllowed(ApplicationId);
        }

        public bool IsTotalStationAdvancedAllowed()
        {
            return LicenseDirector.IsTotalStationAdvancedAllowed(ApplicationId);
        }
    }
}

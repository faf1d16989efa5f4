/*
 * Exposes a LicenseCore2, built from a licence file, application id and host serial, through the
 * IApplicationLicense interface. Every property and check forwards to the wrapped object, so the
 * adapter only adds exception translation in its constructor.
 */
using System;
using Brimeto.Brasatec;

namespace LicenseCore
{
    internal class ApplicationLicenseAdapter : IApplicationLicense
    {
        private LicenseCore2 license;

        public ApplicationLicenseAdapter(ControlValues licenseFile, string applicationId, string hostSerialNumber)
        {
            // Construction failures other than LicenseException are rewrapped as LicenseException
            // carrying only the message, so callers of CreateLicense see one exception type.
            try
            {
                license = new LicenseCore2(licenseFile, applicationId, hostSerialNumber);
            }
            catch (LicenseException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new LicenseException(ex.Message);
            }
        }

        public string ApplicationId
        {
            get
            {
                return license.ApplicationId;
            }
        }

        public string HostSerialNumber
        {
            get
            {
                return license.HostSerialNumber;
            }
        }

        public bool IsSensorDriverAllowed(string sensorModel)
        {
            return license.IsSensorDriverAllowed(sensorModel);
        }

        public bool IsGNSSAdvancedAllowed()
        {
            return license.IsGNSSAdvancedAllowed();
        }

        public bool IsTotalStationAdvancedAllowed()
        {
            return license.IsTotalStationAdvancedAllowed();
        }
    }
}

// Stand-in for the vendor licensing library Brimeto.Licensing, version 2 (online licences through the
// vendor's licence server, LicensingFactory.CreateV2Licensing) and its LicenseSourceBase. The licence
// server is not here: this stand-in always refuses. No serial number is known on this host, every
// login is refused, and so no licence group and no licence ever arrive.
using System;
using System.Collections.Generic;
using Brimeto.Licensing.V2;

namespace Brimeto.Licensing
{
    public static class LicensingFactory
    {
        /// <summary>The licensing of the device's own licence file (version 1); here one that refuses.</summary>
        public static V1.ILicensing CreateV1Licensing()
        {
            return new V1.RefusingLicensing();
        }

        /// <summary>The online licensing service; here one that refuses every login.</summary>
        public static ILicensing CreateV2Licensing()
        {
            return new RefusingLicensing();
        }
    }
}

namespace Brimeto.Licensing.V2
{
    /// <summary>Raised when the licence server refuses a request.</summary>
    public class LicensingException : Exception
    {
        public LicensingException(string message) : base(message)
        {
        }
    }

    /// <summary>The device serial number as the licensing service reports it.</summary>
    public class SerialNumber
    {
        internal SerialNumber(string serial)
        {
            Serial = serial;
        }

        public string Serial { get; private set; }
    }

    /// <summary>A logged-in session at the licence server.</summary>
    public class Session
    {
        internal Session()
        {
        }
    }

    /// <summary>The features one application is licensed for.</summary>
    public interface ILicenseGroup
    {
        /// <summary>The names of the licensed drivers and features.</summary>
        IEnumerable<string> Entitlements { get; }
    }

    public interface ILicensing
    {
        SerialNumber SerialNumber { get; }
        Session Login(string brimetoId);
        ILicenseGroup GetLicenseGroup(Session session, string applicationId);
        string GetJWE(Session session, string applicationId);
        long GetLastModified(Session session, string applicationId);
    }

    /// <summary>The refusing licensing service: the licence server cannot be reached from here.</summary>
    internal class RefusingLicensing : ILicensing
    {
        public SerialNumber SerialNumber { get; } = new SerialNumber(string.Empty);

        public Session Login(string brimetoId)
        {
            throw new LicensingException("The licence server refused the login of " + brimetoId + ".");
        }

        public ILicenseGroup GetLicenseGroup(Session session, string applicationId)
        {
            throw new LicensingException("No licence group for " + applicationId + ": not logged in.");
        }

        public string GetJWE(Session session, string applicationId)
        {
            throw new LicensingException("No licence for " + applicationId + ": not logged in.");
        }

        public long GetLastModified(Session session, string applicationId)
        {
            throw new LicensingException("No licence for " + applicationId + ": not logged in.");
        }
    }

    /// <summary>
    /// An application licence whose features come from a licence group; Sync fetches the group
    /// again. Until a group has arrived nothing is allowed.
    /// </summary>
    public abstract class LicenseSourceBase : Brimeto.Brasatec.IApplicationLicenseV2
    {
        private readonly Func<string> getBrimetoId;
        private ILicenseGroup licenseGroup;

        protected LicenseSourceBase(Func<string> getBrimetoId)
        {
            this.getBrimetoId = getBrimetoId;
        }

        public event EventHandler LicenseFileChangedNotification;

        public string BrimetoId
        {
            get { return getBrimetoId(); }
        }

        public string ApplicationId { get; protected set; }

        public string HostSerialNumber { get; protected set; }

        /// <summary>Reads the user's correction settings.</summary>
        public Func<string> GetCorrectionUserSettings { get; protected set; }

        /// <summary>Gives the full path of a geoid file.</summary>
        public Func<string, string> SyncGeoidFile { get; protected set; }

        public abstract ILicenseGroup GetLicenseGroup(string applicationId);

        public abstract string GetEncryptedLicense(string applicationId);

        /// <summary>Fetches the licence group again and tells the listeners.</summary>
        public void Sync()
        {
            licenseGroup = GetLicenseGroup(ApplicationId);
            var handler = LicenseFileChangedNotification;
            if (handler != null)
            {
                handler(this, EventArgs.Empty);
            }
        }

        public bool IsSensorDriverAllowed(string sensorModel)
        {
            return IsEntitled(sensorModel);
        }

        public bool IsGNSSAdvancedAllowed()
        {
            return IsEntitled("GNSSAdvanced");
        }

        public bool IsTotalStationAdvancedAllowed()
        {
            return IsEntitled("TotalStationAdvanced");
        }

        private bool IsEntitled(string name)
        {
            if (licenseGroup == null)
            {
                Sync();
            }

            foreach (var entitlement in licenseGroup.Entitlements)
            {
                if (string.Equals(entitlement, name, StringComparison.OrdinalIgnoreCase))
                {
                    return true;
                }
            }

            return false;
        }
    }
}

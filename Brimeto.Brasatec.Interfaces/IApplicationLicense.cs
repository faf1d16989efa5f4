using System;

namespace Brimeto.Brasatec
{
    /// <summary>
    /// The application's licence as a driver sees it.
    /// </summary>
    public interface IApplicationLicense
    {
        string ApplicationId { get; }

        string HostSerialNumber { get; }

        bool IsSensorDriverAllowed(string sensorModel);

        bool IsGNSSAdvancedAllowed();

        bool IsTotalStationAdvancedAllowed();
    }

    /// <summary>
    /// Second version of the licence: adds the Brimeto id, the encrypted licence and a change
    /// notification.
    /// </summary>
    public interface IApplicationLicenseV2 : IApplicationLicense
    {
        string BrimetoId { get; }

        string GetEncryptedLicense(string applicationId);

        /// <summary>
        /// Fetches the named geoid file through the licence service and returns its local path, or
        /// null or an empty string when it could not be had.
        /// </summary>
        Func<string, string> SyncGeoidFile { get; }

        event EventHandler LicenseFileChangedNotification;
    }
}

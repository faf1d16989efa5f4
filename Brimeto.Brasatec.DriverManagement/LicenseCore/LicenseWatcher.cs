/*
 * Acts as a license source that gets license data through the callbacks passed to its constructor
 * and polls for license changes. Each new instance adds a weak reference to itself to a static
 * list. A single static timer, created by the first instance, fires every 10 seconds. On each tick
 * it compares every live instance's last-modified value from its callback with the stored one, and
 * calls Sync when they differ. The class also supplies the base-class hooks for correction
 * settings, read from a hashed file path, and for geoid file paths.
 */
using System;
using System.IO;
using System.Collections.Generic;
using System.Text;
using System.Security.Cryptography;
using System.Threading;

using Brimeto.Licensing.V2;

using Brimeto.Brasatec.DriverManagement;

namespace LicenseCore
{
    internal class LicenseWatcher : LicenseSourceBase
    {
        /// <summary>
        /// Registration comes last so the timer never sees an instance whose callbacks are still
        /// unset.
        /// </summary>
        public LicenseWatcher(Func<string> getBrimetoId, Func<string, ILicenseGroup> getLicenseGroup, Func<string, String> getEncryptedLicense, Func<string, long> getLicenseLastModified, string applicationId, string serial, string storageLocation)
                        : base(getBrimetoId)
        {
            _getLicenseGroup = getLicenseGroup;
            _getEncryptedLicense = getEncryptedLicense;
            _getLicenseLastModified = getLicenseLastModified;
            _storageLocation = storageLocation;

            ApplicationId = applicationId;
            HostSerialNumber = serial;
            GetCorrectionUserSettings = GetCorrectionSettings;
            SyncGeoidFile = GetFullPath;

            RegisterForFileChanges();
        }

        private void RegisterForFileChanges()
        {
            lock (_managers)
            {
                // Taking the baseline here, under the lock, means the first tick syncs only on a
                // later change, not on the license already present.
                _lastLicenseModifiedTime = _getLicenseLastModified(ApplicationId);
                // All instances share one timer; the period serves as both the first delay and the
                // interval.
                if (_timer == null)
                    _timer = new Timer(SyncFileCheck, null, CHECK_TIMER_PERIOD, CHECK_TIMER_PERIOD);
                // A weak reference keeps the static list from holding instances alive; collected
                // ones are dropped on the next tick.
                _managers.Add(new WeakReference<LicenseWatcher>(this));
            }
        }

        private static void SyncFileCheck(object state)
        {
            try
            {
                lock (_managers)
                {
                    // Always get a shallow copy of the instances that are currently registered
                    // for sync only when a collection change happens (to avoid hitting
                    // the collection modified exception)
                    var itemsToCheck = _managers.ToArray();

                    for (var i = 0; i < itemsToCheck.Length; i++)
                    {
                        WeakReference<LicenseWatcher> driverManagerReference = itemsToCheck[i];
                        // Removing from the live list is allowed here because the loop walks the
                        // copy.
                        if (!driverManagerReference.TryGetTarget(out LicenseWatcher driverManager))
                        {
                            // Clean up collection if the referenced object in weak references was GC'ed
                            _managers.Remove(driverManagerReference);
                            continue;
                        }

                        // A sync fires whenever the value differs, not only when it grows.
                        var lastModified = driverManager._getLicenseLastModified(driverManager.ApplicationId);
                        if (driverManager._lastLicenseModifiedTime != lastModified)
                        {
                            driverManager.Sync();
                        }

                        driverManager._lastLicenseModifiedTime = lastModified;
                    }
                }
            }
            catch (Exception exception)
            {
                DriverManager.LogError("SyncFileCheck - {0}", exception.Message);
            }
        }
        
        private static string GetFileNameFromId(string brimetoId)
        {
            var source = "AB3" + brimetoId + "kkl";
            // The id is wrapped in fixed text and hashed with SHA-256. The 32-byte hash gives 44
            // Base64 characters; trimming the one '=' leaves 43, and '/' becomes '_' so the result
            // works as a file name.
            return Convert.ToBase64String(SHA256.Create().ComputeHash(Encoding.ASCII.GetBytes(source))).TrimEnd('=').Replace('/', '_');
        }

        private static string GetFilePathFromId(string brimetoId, string storageLocation)
        {
            return Path.Combine(storageLocation, "Brimeto", "CorrectionHub", GetFileNameFromId(brimetoId));
        }

        /// <summary>
        /// Returns an empty string when the file is missing or cannot be read.
        /// </summary>
        private string GetCorrectionSettings()
        {
            var result = string.Empty;
            var path = GetFilePathFromId(BrimetoId, _storageLocation);
            if (!File.Exists(path))
                return result;

            try
            {
                result = File.ReadAllText(path);
            }
            catch (Exception)
            {}
            return result;
        }

        private string GetFullPath(string path)
        {
            if (string.IsNullOrWhiteSpace(path))
                return string.Empty;

            // Relative names go under GeoData, so "a.ggf" becomes storage/GeoData/a.ggf; rooted
            // paths pass through unchanged.
            if (!Path.IsPathRooted(path))
                path = Path.Combine(_storageLocation, "GeoData", path);
            return path;
        }
        public override ILicenseGroup GetLicenseGroup(string applicationId)
        {
            return _getLicenseGroup(ApplicationId);
        }

        public override String GetEncryptedLicense(string applicationId)
        {
            return _getEncryptedLicense(applicationId);
        }
        /// <summary>
        /// Polling period in milliseconds.
        /// </summary>
        private const int CHECK_TIMER_PERIOD = 10000;
        private static readonly List<WeakReference<LicenseWatcher>> _managers = new List<WeakReference<LicenseWatcher>>();
        private long _lastLicenseModifiedTime;
        private static Timer _timer;
        private readonly Func<string, ILicenseGroup> _getLicenseGroup;
        private readonly Func<string, string> _getEncryptedLicense;
        private readonly Func<string, long> _getLicenseLastModified;
        private readonly string _storageLocation;
    }
}

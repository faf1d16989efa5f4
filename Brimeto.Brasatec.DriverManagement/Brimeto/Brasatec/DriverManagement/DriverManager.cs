/*
 * Picks and builds the licence object for the driver manager and keeps an optional file log. The
 * constructor hands CreateLicense and GetConfigFilePath to base-class hooks. CreateLicense returns
 * a NoLicenseLicense for known application ids without an online identity, a LicenseWatcher backed
 * by the V2 licensing service for TLS credentials with a BrimetoId, an adapter over the local
 * licence file, or null. The static constructor reads the log folder once per process. Setting
 * DriverLogFilePath derives LogFile, and LogInfo and LogError append lines to it under a shared
 * lock.
 */
using System;

namespace Brimeto.Brasatec.DriverManagement
{
    using Brimeto.Brasatec;

    using LicenseCore;

    public class DriverManager : DriverManagerBase
    {
        /// <summary>
        /// Points the base-class hooks at the two static methods below; isvDetails goes to the base
        /// unchanged.
        /// </summary>
        public DriverManager(IIsvDetails isvDetails) : base(isvDetails)
        {
            licenseHook = CreateLicense;
            getApplicationPath = GetConfigFilePath;
        }

        static DriverManager()
        {
            // Static field initializers run before this body, so _driverLogFilePath is already
            // empty; an empty result here hits the setter's equality check and leaves LogFile
            // null, which keeps logging off.
            DriverLogFilePath = ReadDriverLogFilePath();
        }

        internal static IApplicationLicense CreateLicense(IIsvDetails isvDetails)
        {
            // TLS credentials with an empty BrimetoId get a NoLicenseLicense or null; TLS
            // credentials with a BrimetoId go online; other credentials with a known application
            // id get a NoLicenseLicense; everything else reads the local licence file.
            var credentials = isvDetails as TLSCredentials;
            if (credentials != null)
            {
                // TLS credentials with no BrimetoId cannot go online, so only a known application
                // id gets a licence; any other id gets null.
                if (string.IsNullOrEmpty(credentials.BrimetoId))
                {
                    if (LicenseRules.IsKnownApplicationId(credentials.ApplicationId))
                    {
                        return new NoLicenseLicense(isvDetails.ApplicationId, "F73D10BA-7866-4a45-8C8F-3211698003C6");
                    }

                    return null;
                }
            }
            else if (LicenseRules.IsKnownApplicationId(isvDetails.ApplicationId))
            {
                // Only non-TLS credentials reach this branch, so a TLS object with a BrimetoId
                // skips both known-id checks and goes online even when its application id is
                // known.
                return new NoLicenseLicense(isvDetails.ApplicationId, "F73D10BA-7866-4a45-8C8F-3211698003C6");
            }

            // perform TLS online license check
            var tlsCredentials = isvDetails as TLSCredentials;
            // Only TLS credentials with a non-empty BrimetoId get here, since every other TLS case
            // has already returned.
            if (tlsCredentials != null)
            {
                var licensingV2 = Licensing.LicensingFactory.CreateV2Licensing();
                // Each delegate logs in again with the current BrimetoId on every call, and the
                // first reads BrimetoId lazily, so a later change to the credentials is seen; the
                // serial and the application-data folder are fixed when the watcher is built.
                return new LicenseWatcher(
                    () => tlsCredentials.BrimetoId,
                    appId => licensingV2.GetLicenseGroup(licensingV2.Login(tlsCredentials.BrimetoId), appId),
                    appId => licensingV2.GetJWE(licensingV2.Login(tlsCredentials.BrimetoId), appId),
                    appId => licensingV2.GetLastModified(licensingV2.Login(tlsCredentials.BrimetoId), appId),
                    tlsCredentials.ApplicationId,
                    licensingV2.SerialNumber.Serial,
                    Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData));
            }

            ControlValues licenseFile;
            // A LicenseException passes through as is; any other failure while reading the licence
            // source becomes a LicenseException with only the original message, so callers catch a
            // single type.
            try
            {
                licenseFile = new ControlValues(new LicenseSource());
            }
            catch (LicenseException)
            {
                throw;
            }
            catch (Exception ex)
            {
                throw new LicenseException(ex.Message);
            }
            return new ApplicationLicenseAdapter(licenseFile, isvDetails.ApplicationId, LicensingNative.GetHostSerialNumber());
        }

        /// <summary>
        /// Backing store for DriverLogFilePath; empty means logging is off.
        /// </summary>
        private static string _driverLogFilePath = string.Empty;

        /// <summary>
        /// Reads the log folder from the first line of BRASATECLogFilePath.txt in the temp folder and
        /// creates it if needed; any error, or a missing file, means no logging.
        /// </summary>
        private static string ReadDriverLogFilePath()
        {
            try
            {
                string settingsFile = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "BRASATECLogFilePath.txt");
                if (System.IO.File.Exists(settingsFile))
                {
                    using (var reader = new System.IO.StreamReader(System.IO.File.Open(settingsFile, System.IO.FileMode.Open)))
                    {
                        // ReadLine gives null for an empty file, and an empty first line gives an
                        // empty string; CreateDirectory throws on either, so the catch below turns
                        // both into an empty path.
                        string logFolder = reader.ReadLine();
                        if (!System.IO.Directory.Exists(logFolder))
                        {
                            System.IO.Directory.CreateDirectory(logFolder);
                        }
                        return logFolder;
                    }
                }
            }
            catch (Exception) { }

            return string.Empty;
        }

        public static string DriverLogFilePath
        {
            get
            {
                return _driverLogFilePath;
            }

            set
            {
                // Setting the same path again keeps the current LogFile, so no new timestamped
                // file is started.
                if (_driverLogFilePath == value)
                {
                    return;
                }

                _driverLogFilePath = value;

                // Clearing the path leaves LogFile pointing at the previous file, but LogMessage
                // checks DriverLogFilePath first and writes nothing.
                if (string.IsNullOrEmpty(value))
                {
                    return;
                }

                // A timestamp in the name gives each new path its own log file, for example
                // BRASATEC_DRIVER_MANAGER-2024-01-31-14.05.09.log.
                LogFile = System.IO.Path.Combine(value, $"BRASATEC_DRIVER_MANAGER-{DateTime.Now:yyyy-MM-dd-HH.mm.ss}.log");
            }
        }

        /// <summary>
        /// Brimeto Driver Library log.
        /// </summary>
        public static string LogFile { get; private set; } = null;

        private static void LogMessage(string type, string msg)
        {
            // Writes only while a path is set and its folder still exists; a folder deleted after
            // startup stops logging instead of being recreated.
            if (!string.IsNullOrEmpty(DriverLogFilePath))
            {
                if (!System.IO.Directory.Exists(DriverLogFilePath))
                {
                    return;
                }

                var line = $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff} {type}| DriverManager| {msg}{Environment.NewLine}";

                // The lock serialises appends from different threads in this process so lines do
                // not interleave, and a failed write is swallowed so it does not reach the caller.
                lock (lockObj)
                {
                    try
                    {
                        using (System.IO.StreamWriter fileWriter = System.IO.File.AppendText(LogFile))
                        {
                            fileWriter.Write(line);
                        }
                    }
                    catch (Exception) { }
                }
            }
        }

        public override string GetHostSerial()
        {
            // TLS credentials take the serial from the V2 licensing service, the same source the
            // LicenseWatcher is given; others read it natively, and a failure to load that library
            // becomes a LicenseException with the original as inner exception.
            if (this._isvDetails as TLSCredentials != null)
            {
                return Brimeto.Licensing.LicensingFactory.CreateV2Licensing().SerialNumber.Serial;
            }
            else
            {
                try
                {
                    return LicensingNative.GetHostSerialNumber();
                }
                catch (LicensingNative.LicensingLoadException ex)
                {
                    throw new LicenseException("Unable to load licensing dll. Maybe not installed", ex);
                }
            }
        }

        [Obsolete("This method is marked for deletion. Use the instance method GetHostSerial() or its asynchronous variant.")]
        public static string GetHostSerialNumber()
        {
            try
            {
                return LicensingNative.GetHostSerialNumber();
            }
            catch (LicensingNative.LicensingLoadException ex)
            {
                throw new LicenseException("Unable to load licensing dll. Maybe not installed", ex);
            }
        }

        public static string GetLicenseLocation()
        {
            const string licenseFileRegistryKey = @"HKEY_LOCAL_MACHINE\Software\Brimeto Mobile\Files";
            const string licenseFileRegistryValue = "License";

            // GetValue gives null when the key is missing and the as cast gives null for a
            // non-string value, so either case, or an empty string, falls back to License.xml
            // under the folder from SpecialFolderLocator.
            string licensePath = Microsoft.Win32.Registry.GetValue(licenseFileRegistryKey, licenseFileRegistryValue, null) as string;
            if (string.IsNullOrEmpty(licensePath))
            {
                licensePath = SpecialFolderLocator.GetAppDataFolder() + "\\Brimeto\\Common\\License.xml";
            }

            return licensePath;
        }

        internal static string GetConfigFilePath()
        {
            var friendlyName = AppDomain.CurrentDomain.FriendlyName;
            // CodeBase is a file URI, so the config path is the AppDomain friendly name plus
            // .config in the executing assembly's folder.
            string configFile = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase), friendlyName + ".config");
            var path = configFile;
            // Drops the first six characters, the file: scheme and the separator after it; a path
            // without the scheme is returned as built.
            if (path.StartsWith("file:"))
            {
                path = path.Substring(6);
            }
            return path;
        }

        public static void LogInfo(string format, params object[] args)
        {
            // The message is formatted before LogMessage checks whether logging is on, so a format
            // string that does not match args throws even when nothing is written.
            LogMessage("Info", string.Format(format, args));
        }

        public static void LogError(string format, params object[] args)
        {
            LogMessage("Error", string.Format(format, args));
        }

        static object lockObj = new object();

        internal static class SpecialFolderLocator
        {
            private const int CommonAppData = 38;

            #region NATIVE_LIBRARY_CALLS

            [System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint = "SHGetSpecialFolderPath")]
            private static extern int OpenDT_SHGetSpecialFolderPath(IntPtr hwndOwner, System.Text.StringBuilder lpszPath, int nFolder, int fCreate);

            [System.Runtime.InteropServices.DllImport("coredll.dll", EntryPoint = "SHGetSpecialFolderPath")]
            private static extern int OpenDT_SHGetSpecialFolderPathWM(IntPtr hwndOwner, System.Text.StringBuilder lpszPath, int nFolder, int fCreate);

            #endregion

            public static string GetAppDataFolder()
            {
                return GetFolderPath(CommonAppData);
            }

            private static string GetFolderPath(int folderCSIDL)
            {
                System.Text.StringBuilder path = new System.Text.StringBuilder(255);
                try
                {
                    // Tries coredll.dll first and calls the same entry point in shell32.dll only
                    // when that library cannot be found; the result is the text the call left in
                    // the 255-character buffer.
                    OpenDT_SHGetSpecialFolderPathWM(IntPtr.Zero, path, folderCSIDL, 0);
                    return path.ToString();
                }
                catch (DllNotFoundException)
                {
                    OpenDT_SHGetSpecialFolderPath(IntPtr.Zero, path, folderCSIDL, 0);
                    return path.ToString();
                }
            }
        }
    }
}

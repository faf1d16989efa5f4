using System;
using System.Runtime.InteropServices;
using System.Text;

namespace LicenseCore
{
    /// <summary>
    /// The native licensing library of the device: it knows the device's serial number and decodes
    /// licence files. Where the library cannot be loaded, each call fails with LicensingLoadException.
    /// </summary>
    internal static class LicensingNative
    {
        private const string LicensingLibrary = "BrimetoLicensing.dll";

        private const int BufferSize = 4096;

        [DllImport(LicensingLibrary, CharSet = CharSet.Unicode)]
        private static extern int GetHostSerial(StringBuilder serial, int capacity);

        [DllImport(LicensingLibrary, CharSet = CharSet.Unicode)]
        private static extern int DecodeLicenseFile(byte[] license, int length, StringBuilder content, int capacity);

        public static string GetHostSerialNumber()
        {
            var serial = new StringBuilder(BufferSize);
            int result;
            try
            {
                result = GetHostSerial(serial, serial.Capacity);
            }
            catch (Exception ex) when (ex is DllNotFoundException || ex is EntryPointNotFoundException || ex is BadImageFormatException)
            {
                throw new LicensingLoadException("The licensing library " + LicensingLibrary + " cannot be loaded.", ex);
            }

            if (result != 0)
            {
                throw new LicenseException("The device's serial number cannot be read (" + result + ").");
            }

            return serial.ToString();
        }

        public static string DecodeLicense(byte[] license)
        {
            var content = new StringBuilder(BufferSize);
            int result;
            try
            {
                result = DecodeLicenseFile(license, license.Length, content, content.Capacity);
            }
            catch (Exception ex) when (ex is DllNotFoundException || ex is EntryPointNotFoundException || ex is BadImageFormatException)
            {
                throw new LicensingLoadException("The licensing library " + LicensingLibrary + " cannot be loaded.", ex);
            }

            if (result != 0)
            {
                throw new LicenseException("The licence file is not valid (" + result + ").");
            }

            return content.ToString();
        }

        /// <summary>The native licensing library cannot be loaded.</summary>
        public class LicensingLoadException : Exception
        {
            public LicensingLoadException(string message, Exception innerException) : base(message, innerException)
            {
            }
        }
    }
}

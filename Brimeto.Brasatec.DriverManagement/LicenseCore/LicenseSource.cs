using System.IO;
using Brimeto.Brasatec.DriverManagement;

namespace LicenseCore
{
    /// <summary>The licence file of the device, at DriverManager.GetLicenseLocation().</summary>
    internal class LicenseSource
    {
        public LicenseSource()
        {
            Path = DriverManager.GetLicenseLocation();
            if (!File.Exists(Path))
            {
                throw new LicenseException("No licence file at " + Path + ".");
            }
        }

        public string Path { get; private set; }

        /// <summary>The licence as stored, still encoded.</summary>
        public byte[] ReadLicense()
        {
            return File.ReadAllBytes(Path);
        }
    }
}

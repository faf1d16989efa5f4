// Stand-in for the vendor licensing library Brimeto.Licensing, version 1 part (Brimeto.Licensing.V1,
// LicensingFactory.CreateV1Licensing): the licence server and
// the vendor's product activation on the device are not here. This stand-in always refuses: no serial
// number is known on this host, no licence is downloaded and the default licence holds no application
// licence.
namespace Brimeto.Licensing.V1
{
    /// <summary>The device serial number as the product activation reports it.</summary>
    public class SerialNumber
    {
        internal SerialNumber(string serial) { Serial = serial; }

        public string Serial { get; }
    }

    /// <summary>An application's licence inside a licence file.</summary>
    public class ApplicationLicense
    {
        internal ApplicationLicense() { }
    }

    /// <summary>The licence file on the device.</summary>
    public class License
    {
        internal License() { }

        /// <summary>The licence of the application with that id, or null when it is not licensed.</summary>
        public ApplicationLicense GetApplicationLicense(string applicationId)
        {
            return null;
        }
    }

    public interface ILicensing
    {
        SerialNumber SerialNumber { get; }
        License DefaultLicense { get; }
        bool DownloadLicense();
    }

    /// <summary>The refusing licensing service.</summary>
    internal class RefusingLicensing : ILicensing
    {
        public SerialNumber SerialNumber { get; } = new SerialNumber(string.Empty);

        public License DefaultLicense { get; } = new License();

        public bool DownloadLicense()
        {
            return false;
        }
    }
}

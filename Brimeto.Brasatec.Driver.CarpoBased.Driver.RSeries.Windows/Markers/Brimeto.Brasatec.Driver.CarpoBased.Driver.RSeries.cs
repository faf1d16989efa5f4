namespace Markers
{
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.DriverProxy.Gnss.Windows;
    using Brimeto.Brasatec.DriverProxy.Gnss.Windows.Bridge;
    using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

    /// <summary>
    /// Driver information providing metadata of the implemented driver (name, author, version, etc)
    /// </summary>
    internal class DriverInformation : IDriverInformation
    {
        /// <summary>
        /// Gets the unique identifier for this driver
        /// </summary>
        public System.Guid UniqueId
        {
            get
            {
                return new System.Guid("FD3E1328-C5FA-4B5F-86CC-41F0F63BE07E");
            }
        }

        /// <summary>
        /// Gets the name of the driver
        /// </summary>
        public string DisplayName
        {
            get
            {
                return "Brimeto RSeries Proxy Driver";
            }
        }

        /// <summary>
        /// Gets the version string of the driver
        /// </summary>
        public string Version
        {
            get
            {
                return ProductInfo.ProductVersion;
            }
        }

        /// <summary>
        /// Gets the copyright information of the driver
        /// </summary>
        public string Copyright
        {
            get
            {
                return ProductInfo.CopyrightNotice;
            }
        }

        /// <summary>
        /// Gets the name of the License to be acquired for using this driver
        /// </summary>
        public string LicenseName
        {
            get
            {
                return "BrimetoRSeries";
            }
        }
    }

    [SensorDriver(typeof(DriverInformation))]
    internal class RSeriesGnssDriver : ProxyGnssDriver
    {
        /// <summary>
        /// Create an instance of a proxy driver
        /// </summary>
        /// <param name="license">Application license to use this driver</param>
        private RSeriesGnssDriver(IApplicationLicense license)
            : base(license, "Brimeto.Brasatec.Driver.CarpoBased.Driver.RSeries")
        {
        }

        /// <summary>
        /// Gets the mivimextion factory instance /// </summary>
        /// <value>
        /// The mivimextion factory.
        /// </value>
        public override Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.IMivimextionFactory MivimextionFactory
        {
            get
            {
                return null;
            }
        } 
    }
}

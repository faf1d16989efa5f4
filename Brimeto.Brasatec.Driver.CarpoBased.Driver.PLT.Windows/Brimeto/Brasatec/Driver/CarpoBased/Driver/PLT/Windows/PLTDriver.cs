using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverProxy.TotalStation.Windows.Bridge;

namespace Brimeto.Brasatec.Driver.CarpoBased.Driver.PLT.Windows
{
    /// <summary>
    /// Class that exposes the driver's capabilities.
    /// </summary>
    [Brimeto.Brasatec.SensorDriver(typeof(DriverMetadata.PltDriverInformation))]
    public class PLTDriver : ProxyTotalStationDriver
    {
        /// <summary>
        /// Creates the driver instance.
        /// </summary>
        /// <param name="license">The license passed from the driver manager via a factory method.</param>
		private PLTDriver(IApplicationLicense license)
			: base(license, "Brimeto.Brasatec.Driver.CarpoBased.Driver.PLT")
        { }
    }
}

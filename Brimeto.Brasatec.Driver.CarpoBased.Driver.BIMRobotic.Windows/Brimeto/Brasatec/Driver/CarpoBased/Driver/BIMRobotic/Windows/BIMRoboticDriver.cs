/*
 * Declares a sensor driver whose metadata comes from DriverInformation through the attribute; all
 * behaviour is inherited from ProxyTotalStationDriver, and the private constructor passes the
 * license plus a fixed identifier string to it.
 */
using Brimeto.Brasatec.DriverProxy.TotalStation.Windows.Bridge;
using MyDriverInformation = DriverMetadata.DriverInformation;

namespace Brimeto.Brasatec.Driver.CarpoBased.Driver.BIMRobotic.Windows
{
    /// <summary>
    /// A simple concrete implementation of an sf driver.  
    /// </summary>
    [SensorDriver(typeof(MyDriverInformation))]
    public class BIMRoboticDriver : ProxyTotalStationDriver
    {
        private BIMRoboticDriver(IApplicationLicense license) : base(license, "Brimeto.Brasatec.Driver.CarpoBased.Driver.BIMRobotic")
        {
        }
    }
}

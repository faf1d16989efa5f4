using Brimeto.Brasatec;

#if WIN32 || NETFX_4_5
using Brimeto.Brasatec.DriverProxy.TotalStation.Windows;
#endif

namespace Brimeto.Brasatec.Driver.CarpoBased.Driver.Focus30.Windows
{
    [SensorDriver(typeof(DriverMetadata.DriverInformation))]
    public class Focus30Driver : Brimeto.Brasatec.DriverProxy.TotalStation.Windows.Bridge.ProxyTotalStationDriver
    {
        private Focus30Driver(IApplicationLicense license) : base(license, "Brimeto.Brasatec.Driver.CarpoBased.Driver.Focus30") { }
    }
}

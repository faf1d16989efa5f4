/*
 * Reuses the IP settings unchanged and only overrides Type to report Wifi.
 */
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon.Connection
{
    public class ConnectionParameterWifiSettings : ConnectionParameterIPSettings, IConnectionParameterWifiSettings
    {
        public override ConnectionParameterType Type
        {
            get { return ConnectionParameterType.Wifi; }
        }
    }
}

/*
 * Throws NotConnectedException when the sensor is Disconnected, and otherwise resolves the
 * system-status proxy from the interface proxy. The class declares no further members.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.SystemManagement
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon.Interfaces.SystemManagement;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.Interfaces.SystemManagement;

    /// <summary>
    /// Access to system status (SCS800 only)
    /// </summary>
    public class BrasatecSystemStatus : BrasatecSystemStatusBase
    {   
        private readonly ProxySensor sensor = null;
        private readonly IBrasatecSystemStatusProxy interface_ = null;
		
		public BrasatecSystemStatus(ProxySensor sensor, IBrasatecInterfaceProxy interfaceProxy)
		{
			this.sensor = sensor;
			if (this.sensor.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}
			// Reached only after the connection check has passed, so no proxy is resolved for a
			// disconnected sensor.
			this.interface_ = IBrasatecSystemStatusProxy.getBrasatecSystemStatus(interfaceProxy);
		}
    }
}

/*
 * Throws NotConnectedException when the sensor is Disconnected, and otherwise resolves the
 * key-value change proxy from the interface proxy. The class declares no public members of its
 * own.
 */
namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.KeyValueChange
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon.Interfaces.KeyValueChange;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.Interfaces.KeyValueChange;

    /// <summary>
    /// Access to change key-value-pairs (SCS800 only)
    /// </summary>
    public class BrasatecKeyValueChange : BrasatecKeyValueChangeBase
    {     
        private readonly ProxySensor sensor = null;
        private readonly IBrasatecChangeKeyValueProxy interface_ = null;

		public BrasatecKeyValueChange(ProxySensor sensor, IBrasatecInterfaceProxy interfaceProxy)
		{
			this.sensor = sensor;
			if (this.sensor.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}

            // Runs only after the connection check, so no proxy is resolved for a disconnected
            // sensor.
            this.interface_ = IBrasatecChangeKeyValueProxy.getBrasatecChangeKeyValue(interfaceProxy);
		}
    }
}

/*
 * Exposes an RTK initialization reset for a GNSS sensor by forwarding it to a proxy obtained once
 * at construction. Both construction and each Reset require the sensor to be Connected, and
 * otherwise throw NotConnectedException.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.RtkInitialization;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	internal class RtkInitializationFeature : BrasatecRtkInitializationBase
	{
		public RtkInitializationFeature(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
		{
			_proxySensor = proxySensor;

			if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
				throw new NotConnectedException();

			_proxyRtkInitialization = IBrasatecRTKInitializationProxy.getBrasatecRTKInitialization(interfaceProxy);
		}

		public override void Reset()
		{
			// Checked again on every call, because the connection state seen at construction may
			// have changed since.
			if (_proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
				throw new NotConnectedException();

			_proxyRtkInitialization.reset();
		}

		private readonly ProxyGnssSensor _proxySensor;
		private readonly IBrasatecRTKInitializationProxy _proxyRtkInitialization;
	}
}

/*
 * Adapts the startup-mode proxy to the driver's startup-configuration base class, translating
 * between StartupMode and StartupModeProxy values through the shared StartupModeMap table. The
 * constructor and every public method throw NotConnectedException when the sensor is Disconnected.
 * Reading and writing the current mode are serialized on a private lock, but listing the supported
 * modes is not.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.StartupConfiguration;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.StartupConfiguration;

namespace App.BrasatecDriver
{
	internal class BrasatecStartupConfiguration : BrasatecStartupConfigurationBase
	{
		#region private classes

		/// <summary>
		/// StartupMode is the key and StartupModeProxy the value: MapValueToKey turns a proxy
		/// result into a driver mode, and MapKeyToValue goes the other way.
		/// </summary>
		private class StartupModeMap : MappingTable<StartupModeMap, StartupMode, StartupModeProxy>
		{
		}
		#endregion
		private readonly ProxySensor proxySensor_ = null;
		private readonly IBrasatecStartupConfigurationProxy interface_ = null;
		/// <summary>
		/// Guards only GetStartupMode and SetStartupMode, so a get and a set on the same instance
		/// never interleave.
		/// </summary>
		private readonly object objLock = new object();

		public BrasatecStartupConfiguration(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
		{
			this.proxySensor_ = proxySensor;
			if (this.proxySensor_.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}
			
			this.interface_ = IBrasatecStartupConfigurationProxy.getBrasatecStartupConfiguration(interfaceProxy);
		}

		public override System.Collections.Generic.IEnumerable<StartupMode> ListSupportedStartupModes()
		{
			if (this.proxySensor_.ConnectionState == ConnectionState.Disconnected)
			{
				throw new NotConnectedException();
			}

			var supportedStartupModes = this.interface_.listSupportedStartupModes();
			// The proxy list is fetched now, but Select maps lazily, when the caller enumerates.
			// No HasKeyForValue filter is applied, so every returned value goes through
			// MapValueToKey.
			return supportedStartupModes.Select(supportedStartupMode => StartupModeMap.Map.MapValueToKey(supportedStartupMode));
		}

		public override StartupMode GetStartupMode()
		{
			lock (this.objLock)
			{
				if (this.proxySensor_.ConnectionState == ConnectionState.Disconnected)
				{
					throw new NotConnectedException();
				}
				return StartupModeMap.Map.MapValueToKey(this.interface_.getStartupMode());
			}
		}

		public override void SetStartupMode(StartupMode startupMode)
		{
			lock (this.objLock)
			{
				if (this.proxySensor_.ConnectionState == ConnectionState.Disconnected)
				{
					throw new NotConnectedException();
				}
				this.interface_.setStartupMode(StartupModeMap.Map.MapKeyToValue(startupMode));
			}
		}
	}
}

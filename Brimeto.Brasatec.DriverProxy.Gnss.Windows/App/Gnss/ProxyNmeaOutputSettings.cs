/*
 * Wraps a native NMEA output settings proxy so it can be used as an OutputSettings. The
 * constructor seeds the base values from the proxy. Each overridden setter stores the new value in
 * the base class and then pushes the translated value to the proxy, while getters answer from the
 * base copy without asking the proxy. UpdateFromProxy re-reads the device port and all ten message
 * rates into the base fields, which brings that copy back in line when the proxy changes on its
 * own side. Values cross between the managed enums and the proxy enums through MappingTable
 * lookups.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.NMEA;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	/// <summary>
	/// Implements IProxyObjectHolder through the ProxyObject property, so holders of this object
	/// can reach the proxy behind these settings.
	/// </summary>
	internal class ProxyNmeaOutputSettings : OutputSettings, IProxyObjectHolder<INmeaOutputSettingsProxy>
	{
		/// <summary>
		/// The device port is needed before the base constructor runs, so it is read from the
		/// argument rather than from ProxyObject, which is still unset at that point; MapValueToKey
		/// turns the proxy's NmeaDevicePortProxy into the matching managed NmeaDevicePort.
		/// </summary>
		public ProxyNmeaOutputSettings(INmeaOutputSettingsProxy proxyObject) : base(MappingTable<NmeaOutputSensor.NmeaDevicePortMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.NmeaDevicePort, NmeaDevicePortProxy>.Map.MapValueToKey(proxyObject.getDevicePort()))
		{
			// ProxyObject must be assigned before UpdateFromProxy, because that method reads every
			// value through it.
			ProxyObject = proxyObject;
			// UpdateFromProxy is virtual, so an override in a subclass runs here, before the
			// subclass constructor body has executed.
			UpdateFromProxy();
		}

		#region OutputSettings reimplementation

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.NmeaDevicePort DevicePort
		{
			get => base.DevicePort;
			set
			{
				// The base copy is written first and the proxy second; if the proxy call throws,
				// the base copy already holds the new value and the getter will report it.
				base.DevicePort = value;
				// MapKeyToValue goes from the managed enum (key) to the proxy enum (value);
				// UpdateFromProxy uses MapValueToKey for the opposite direction.
				ProxyObject.setDevicePort(MappingTable<NmeaOutputSensor.NmeaDevicePortMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.NmeaDevicePort, NmeaDevicePortProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GGAOutputRate
		{
			get => base.GGAOutputRate;
			set
			{
				base.GGAOutputRate = value;
				// Every rate setter follows this pattern with OutputRateMapping, for example
				// OutputRate.FiveHz is sent to the proxy as OutputRateProxy.OutputRate_FiveHz.
				ProxyObject.setGGAOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GSTOutputRate
		{
			get => base.GSTOutputRate;
			set
			{
				base.GSTOutputRate = value;
				ProxyObject.setGSTOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GSVOutputRate
		{
			get => base.GSVOutputRate;
			set
			{
				base.GSVOutputRate = value;
				ProxyObject.setGSVOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate RMCOutputRate
		{
			get => base.RMCOutputRate;
			set
			{
				base.RMCOutputRate = value;
				ProxyObject.setRMCOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GGKOutputRate
		{
			get => base.GGKOutputRate;
			set
			{
				base.GGKOutputRate = value;
				ProxyObject.setGGKOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate VTGOutputRate
		{
			get => base.VTGOutputRate;
			set
			{
				base.VTGOutputRate = value;
				ProxyObject.setVTGOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate ZDAOutputRate
		{
			get => base.ZDAOutputRate;
			set
			{
				base.ZDAOutputRate = value;
				ProxyObject.setZDAOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GLLOutputRate
		{
			get => base.GLLOutputRate;
			set
			{
				base.GLLOutputRate = value;
				ProxyObject.setGLLOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GNSOutputRate
		{
			get => base.GNSOutputRate;
			set
			{
				base.GNSOutputRate = value;
				ProxyObject.setGNSOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		public override Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate GSAOutputRate
		{
			get => base.GSAOutputRate;
			set
			{
				base.GSAOutputRate = value;
				ProxyObject.setGSAOutputRate(MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapKeyToValue(value));
			}
		}

		#endregion

		/// <summary>
		/// Assigned only in the constructor; every overridden setter and UpdateFromProxy go through
		/// it.
		/// </summary>
		public INmeaOutputSettingsProxy ProxyObject { get; private set; }

		/// <summary>
		/// Assigns through base rather than through this class's own properties, so the overridden
		/// setters do not write each reloaded value straight back to the proxy.
		/// </summary>
		public virtual void UpdateFromProxy()
		{
			base.DevicePort = MappingTable<NmeaOutputSensor.NmeaDevicePortMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.NmeaDevicePort, NmeaDevicePortProxy>.Map.MapValueToKey(ProxyObject.getDevicePort());

			// Reads the same ten message rates that have overridden setters above, with one getter
			// call on the proxy for each.
			base.GSAOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGSAOutputRate());
			base.RMCOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getRMCOutputRate());
			base.GGAOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGGAOutputRate());
			base.GSTOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGSTOutputRate());
			base.GSVOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGSVOutputRate());
			base.VTGOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getVTGOutputRate());
			base.GNSOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGNSOutputRate());
			base.GGKOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGGKOutputRate());
			base.ZDAOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getZDAOutputRate());
			base.GLLOutputRate = MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>.Map.MapValueToKey(ProxyObject.getGLLOutputRate());
		}

		/// <summary>
		/// Shared by all ten rate setters and by UpdateFromProxy, so both directions of rate
		/// translation come from this one table.
		/// </summary>
		private class OutputRateMapping : MappingTable<OutputRateMapping, Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate, OutputRateProxy>
		{
			/// <summary>
			/// Supplies 14 pairs through Add; no key and no value appears twice, so the reverse
			/// lookup done by MapValueToKey has one answer for each proxy rate listed.
			/// </summary>
			protected override void Fill()
			{
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.FifteenSeconds, OutputRateProxy.OutputRate_FifteenSeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TenMinutes, OutputRateProxy.OutputRate_TenMinutes);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.SixtySeconds, OutputRateProxy.OutputRate_SixtySeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.Off, OutputRateProxy.OutputRate_Off);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.ThirtySeconds, OutputRateProxy.OutputRate_ThirtySeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.FiveMinutes, OutputRateProxy.OutputRate_FiveMinutes);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TwentyHz, OutputRateProxy.OutputRate_TwentyHz);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.FiveSeconds, OutputRateProxy.OutputRate_FiveSeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TwoHz, OutputRateProxy.OutputRate_TwoHz);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.FiveHz, OutputRateProxy.OutputRate_FiveHz);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TenSeconds, OutputRateProxy.OutputRate_TenSeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TwoSeconds, OutputRateProxy.OutputRate_TwoSeconds);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.TenHz, OutputRateProxy.OutputRate_TenHz);
				Add(Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput.OutputRate.OneHz, OutputRateProxy.OutputRate_OneHz);
			}
		}
	}
}

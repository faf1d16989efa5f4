/*
 * Mirrors a native antenna height log parameter in managed code. The outer class keeps a managed
 * HeightConfiguration and pushes each new value to the native parameter. The nested holder pairs a
 * configuration with its own native configuration object. Setting HeightConfiguration builds a
 * holder, hands its native object to the native parameter and stores the holder as the base value,
 * so later edits to its height or method also reach that native object. UpdateFromProxy goes the
 * other way and reads the native configuration into the base.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
	using Brimeto.Brasatec.Interfaces.Gnss.Antenna;

	class AntennaHeightParameterProxy : LogAntennaHeightParameter, IProxyObjectHolder<ILogParameterProxy>
	{
        #region Constructors

		/// <summary>
		/// Native values are not read here; HeightConfiguration keeps its base value until
		/// UpdateFromProxy is called.
		/// </summary>
		public AntennaHeightParameterProxy(ILogParameterProxy proxyObject)
		{
			this.ProxyObject = proxyObject;
		}

        #endregion

        #region CSharpToCPlus


		public override AntennaHeightConfiguration HeightConfiguration
		{
			get => base.HeightConfiguration;
			set
			{
				// Wrapping the value produces the native configuration object passed below and
				// keeps it paired with the managed value that is stored.
				AntennaHeightConfigurationHolder ahp = new AntennaHeightConfigurationHolder(value);

				this.HeightLogParameterProxy.setHeightConfiguration(ahp.ProxyObject);

				base.HeightConfiguration = ahp;
			}
		}

		#region properties

		private ILogAntennaHeightParameterProxy HeightLogParameterProxy
		{
			// Resolved from ProxyObject on every access rather than cached.
			get { return ILogParameterProxy.getLogAntennaHeightParameter(ProxyObject); }
		}

		public ILogParameterProxy ProxyObject { get; private set; }
        #endregion
        #endregion


        public void UpdateFromProxy()
        {
            AntennaHeightConfigurationProxy antennaHeightConfig = this.HeightLogParameterProxy.getHeightConfiguration();
            // The result is a plain AntennaHeightConfiguration, not a holder, so its property
            // setters are not the forwarding overrides defined below.
            base.HeightConfiguration = new AntennaHeightConfiguration(
                antennaHeightConfig.getAntennaHeight(),
                MappingTable<MeasurementMethodMap, MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(antennaHeightConfig.getMeasurementMethod()));
        }

		private class AntennaHeightConfigurationHolder : AntennaHeightConfiguration, IProxyObjectHolder<AntennaHeightConfigurationProxy>
		{
			private AntennaHeightConfigurationProxy proxyObject;

			public AntennaHeightConfigurationHolder(AntennaHeightConfiguration antennaHeight)
				: base(antennaHeight.AntennaHeight, antennaHeight.MeasurementMethod)
			{
				// Measurement methods cross between the managed and native enums through one
				// mapping table: MapKeyToValue going to native, MapValueToKey coming back.
				this.ProxyObject = new AntennaHeightConfigurationProxy(
					antennaHeight.AntennaHeight,
					MappingTable<MeasurementMethodMap, MeasurementMethod, MeasurementMethodProxy>.Map.MapKeyToValue(antennaHeight.MeasurementMethod));
			}

			public override double AntennaHeight
			{
				get { return base.AntennaHeight; }
				set
				{
					// The managed value is updated first, then the same value is sent to the
					// native configuration object.
					base.AntennaHeight = value;
					this.ProxyObject.setAntennaHeight(value);
				}
			}

			public override MeasurementMethod MeasurementMethod
			{
				get { return base.MeasurementMethod; }
				set
				{
					base.MeasurementMethod = value;
					this.ProxyObject.setMeasurementMethod(MappingTable<MeasurementMethodMap, MeasurementMethod, MeasurementMethodProxy>.Map.MapKeyToValue(value));
				}
			}

			public AntennaHeightConfigurationProxy ProxyObject
			{
				get => this.proxyObject;
				private set => this.proxyObject = value;
			}

			public void UpdateFromProxy()
			{
				// Writes to the base members directly so that reading back does not push the
				// values to native again.
				base.AntennaHeight = this.ProxyObject.getAntennaHeight();
				base.MeasurementMethod = MappingTable<MeasurementMethodMap, MeasurementMethod, MeasurementMethodProxy>.Map.MapValueToKey(this.ProxyObject.getMeasurementMethod());
			}
		}
    }

}

/*
 * Bridges a managed fast-static survey log session to a native session object. Start, cancel and
 * store each build a fresh native LogSettingsProxy of the fast-static type from the parameters of
 * the given LogSettings. They then call the matching native operation through the fast-static view
 * of ProxyObject. Cancel and store afterwards clear both the native settings field and
 * CurrentLogSettings. Log info listeners are relayed to native through a listener bridge, while
 * parameter creation and type listing are handed to the owning GnssSurveyLog.
 */
using System;
using System.Collections.Generic;

using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	using Brimeto.Brasatec.DriverProxy.Common;
	using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

	class FastStaticSurveyLogSessionProxy : FastStaticSurveyLogSessionBase, IProxyObjectHolder<ISurveyLogSessionProxy>
	{
		private readonly GnssSurveyLog brasatecDataLogSurveyProxy;
		/// <summary>
		/// Holds the native settings last built by a measurement call or last read by the
		/// CurrentLogSettings getter; it is null after cancel or store.
		/// </summary>
		private LogSettingsProxy coordinateAverageLogSettingsProxy;
		private readonly ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener> logInfoUpdateListenerContainer;
		private ISurveyLogSessionProxy proxyObject;
		/// <summary>
		/// Serialises StartMeasurement and StoreMeasurement on this instance.
		/// </summary>
		private readonly object locker = new object();

		#region Constructors

		public FastStaticSurveyLogSessionProxy(
			ProxySensor proxySensor,
			GnssSurveyLog brasatecDataLogSurvey,
			ISurveyLogSessionProxy proxyObject)
		{
			this.ProxyObject = proxyObject;
			this.brasatecDataLogSurveyProxy = brasatecDataLogSurvey;
			// Subscriptions to LogInfoUpdate go through this container, which is given the sensor
			// and the native add and remove listener methods.
			this.logInfoUpdateListenerContainer = new ListenerBridgeContainer<LogInfoUpdateEventArgs, LogInfoListener>(
				proxySensor,
				this.ProxyObject.addLogInfoListener,
				this.ProxyObject.removeLogInfoListener);
		}

		#endregion



		#region CoordinateAverageSessionBase

		public override event EventHandler<LogInfoUpdateEventArgs> LogInfoUpdate
        {
            add
            {
                this.logInfoUpdateListenerContainer.Add(value);
            }
            remove
            {
                this.logInfoUpdateListenerContainer.Remove(value);
            }
        }

		public override TLogParameter CreateSessionLogParameter<TLogParameter>(LogParameterType<TLogParameter> logParameterType)
		{
			return this.brasatecDataLogSurveyProxy.CreateLogParameter<TLogParameter>(logParameterType);
		}

		public override IEnumerable<LogParameterType> ListSupportedSessionLogParameterTypes()
		{
			return this.brasatecDataLogSurveyProxy.ConvertLogParameterTypes(this.ProxyObject.listSupportedSessionLogParameterTypes());
		}

        public override LogSettings CurrentLogSettings
        {
            get
            {
				// Native current settings are queried on every read. When native reports none, the
				// managed settings are cleared so this returns null. Otherwise the managed value
				// last assigned is returned as is, not converted from native.
				LogSettingsProxy logSettingsProxy = this.ProxyObject.getCurrentLogSettings();
				this.coordinateAverageLogSettingsProxy = logSettingsProxy;

				if (this.coordinateAverageLogSettingsProxy == null)
				{
					base.CurrentLogSettings = null;
				}

				return base.CurrentLogSettings;
			}
            protected set
            {
				// fill in base
				base.CurrentLogSettings = value;
			}
        }

		public override void StartMeasurement(LogSettings measureLogSettings)
		{
			lock (this.locker)
			{
				// Create the settings proxy.
				this.coordinateAverageLogSettingsProxy = new LogSettingsProxy(SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStatic);
				
				// CurrentLogSettings takes the requested settings before the parameters are
				// converted, so it is already set if the loop below throws.
				this.CurrentLogSettings = measureLogSettings;

				// create new LogSettings for native
				foreach (ILogParameter parameter in measureLogSettings.GetLogParameters())
				{
					// Only parameters that carry a native ILogParameterProxy, such as the proxy
					// parameter classes here, can be sent. Any other ILogParameter aborts with
					// ArgumentException before anything reaches native.
					if (!(parameter is IProxyObjectHolder<ILogParameterProxy> proxy))
					{
						throw new System.ArgumentException("Unknown parameter subclass", nameof(measureLogSettings));
					}

					this.coordinateAverageLogSettingsProxy.add(proxy.ProxyObject);
				}
				
				// Native start runs only after every parameter has been accepted and added.
				this.CoordinateAverageObservationProxy.startMeasurement(this.coordinateAverageLogSettingsProxy);

			}

		}

		public override void CancelMeasurement(LogSettings measureLogSettings)
		{
			// Builds the same native settings list as StartMeasurement, from the argument rather
			// than from CurrentLogSettings.
			this.coordinateAverageLogSettingsProxy = new LogSettingsProxy(SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStatic);

			// create new LogSettings for native
			foreach (ILogParameter parameter in measureLogSettings.GetLogParameters())
			{
				if (!(parameter is IProxyObjectHolder<ILogParameterProxy> proxy))
				{
					throw new System.ArgumentException("Unknown parameter subclass", nameof(measureLogSettings));
				}

				this.coordinateAverageLogSettingsProxy.add(proxy.ProxyObject);
			}

			this.CoordinateAverageObservationProxy.cancelMeasurement(this.coordinateAverageLogSettingsProxy);
			// After the native cancel, both the native settings and the managed CurrentLogSettings
			// are cleared, so the session holds no current settings.
			this.coordinateAverageLogSettingsProxy = null;
			this.CurrentLogSettings = null;
		}

		public override void StoreMeasurement(LogSettings measureLogSettings)
		{
			lock (this.locker)
			{
				// Unlike StartMeasurement, this does not assign CurrentLogSettings from the
				// argument; it only clears it after the native store.
				this.coordinateAverageLogSettingsProxy = new LogSettingsProxy(SurveyLogSessionTypeProxy.SurveyLogSessionType_FastStatic);

				// create new LogSettings for native
				foreach (ILogParameter parameter in measureLogSettings.GetLogParameters())
				{
					if (!(parameter is IProxyObjectHolder<ILogParameterProxy> proxy))
					{
						throw new System.ArgumentException("Unknown parameter subclass", nameof(measureLogSettings));
					}

					this.coordinateAverageLogSettingsProxy.add(proxy.ProxyObject);
				}

				// Store in native
				this.CoordinateAverageObservationProxy.storeMeasurement(this.coordinateAverageLogSettingsProxy);

				this.coordinateAverageLogSettingsProxy = null;
				this.CurrentLogSettings = null;
			}
		}

		/// <summary>
		/// Fetched from ProxyObject on each access; start, cancel and store all go through this
		/// fast-static view.
		/// </summary>
		private IFastStaticSurveyLogSessionProxy CoordinateAverageObservationProxy => ISurveyLogSessionProxy.getFastStaticSurveyLogSession(this.ProxyObject);

		/// <summary>
		/// Converts the native session type back to the managed enum with MapValueToKey of the
		/// survey log's mapping table.
		/// </summary>
		public override SurveyLogSessionType SurveyLogSessionType => MappingTable<GnssSurveyLog.SurveyLogSessionTypeMapping, SurveyLogSessionType, SurveyLogSessionTypeProxy>.Map.MapValueToKey(this.ProxyObject.getSurveyLogSessionType());

		public ISurveyLogSessionProxy ProxyObject
		{
			get => this.proxyObject;
			private set => this.proxyObject = value;
		}

		/// <summary>
		/// Reads nothing back from native; CurrentLogSettings instead checks native on every get.
		/// </summary>
		public void UpdateFromProxy()
		{
		}

		#endregion

	}

}

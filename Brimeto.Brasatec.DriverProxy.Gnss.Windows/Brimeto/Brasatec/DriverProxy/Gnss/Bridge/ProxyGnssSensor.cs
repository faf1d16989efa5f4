/*
 * Exposes a connected GNSS receiver through typed feature interfaces. GetInterface<T> checks the
 * connection and whether T is supported, then looks in a per-sensor interface dictionary and
 * builds each adapter lazily. An adapter is made by asking the sensor proxy for the matching proxy
 * interface and wrapping it together with this sensor. It is cached under the requested interface
 * type, so later requests reuse the same instance. Types that have no GNSS-specific adapter here
 * fall through to the ProxySensor base implementation. The sensor must be connected before any
 * interface is requested; otherwise the call throws.
 */
using App.Gnss;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge.Features.RadioConfigurationGnss;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Corrections;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;
using Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation;
using Brimeto.Brasatec.Interfaces.Gnss.NMEAOutput;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.RadioConfigurationGnss;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;
using Brimeto.Brasatec.Interfaces.Gnss.RtkInitialization;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.Interfaces.Gnss.SessionInfo;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.SensorProperties;

namespace Brimeto.Brasatec.DriverProxy.Gnss.Bridge
{
	public class ProxyGnssSensor : ProxySensor
	{
		/// <summary>
		/// The InterfaceTypeMap.Map given to the base is shared by every GNSS sensor instance.
		/// </summary>
		public ProxyGnssSensor(IDriverProxy driverProxy)
		  : base(driverProxy, InterfaceTypeMap.Map)
		{
		}

		/// <summary>
		/// Results: it throws NotConnectedException when the sensor is not connected. It returns
		/// default(T), which is null for interface types, when the sensor is connected but T is
		/// unsupported. Otherwise it returns the cached or newly built adapter, or whatever the
		/// base returns for types not listed below.
		/// </summary>
		public override T GetInterface<T>()
		{
			if (this.ConnectionState == ConnectionState.Connected)
			{
				if (this.IsSupported<T>())
				{
					// The lookup, construction and Add all happen under one lock. Without it, two
					// threads asking for the same type could both build an adapter, and the second
					// Add would throw ArgumentException for the duplicate key.
					lock (this._interfaceDictionary)
					{
						// This must come before the type tests. Otherwise a second request would
						// build a new adapter and Dictionary.Add would throw on the existing key.
						// Example: the first GetInterface<IBrasatecPositioning>() misses here and
						// builds a PositioningDriver at the positioning branch. The second call
						// finds typeof(IBrasatecPositioning) here and is answered by the base.
						if (this._interfaceDictionary.ContainsKey(typeof(T)))
							return base.GetInterface<T>();
						// Every branch below follows the same pattern: compare T with one public
						// interface, fetch the matching proxy interface, build the adapter, cache
						// it under typeof(T), and return it.
						if (typeof(T) == typeof(IBrasatecSensorProperties))
						{
							GnssSensorProperties adapter = new GnssSensorProperties(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_SensorProperties));
							// The adapter is added only after its constructor returns. A
							// constructor that throws therefore leaves nothing cached, and the
							// next request tries again.
							this._interfaceDictionary.Add(typeof(IBrasatecSensorProperties), adapter);
							// T is an unconstrained type parameter, so a concrete class cannot be
							// cast to it directly. Going through IBrasatecInterface makes the
							// conversion legal, and it fails at run time with InvalidCastException
							// if the adapter does not implement T.
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecPositioning))
						{
							PositioningDriver adapter = new PositioningDriver(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Positioning));
							this._interfaceDictionary.Add(typeof(IBrasatecPositioning), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecSatellites))
						{
							SatelliteSensor adapter = new SatelliteSensor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Satellites));
							this._interfaceDictionary.Add(typeof(IBrasatecSatellites), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecDataLogSurvey))
						{
							GnssSurveyLog adapter = new GnssSurveyLog(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_DataLog));
							this._interfaceDictionary.Add(typeof(IBrasatecDataLogSurvey), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecReceiverFiles))
						{
							ReceiverFileService adapter = new ReceiverFileService(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_ReceiverFiles));
							this._interfaceDictionary.Add(typeof(IBrasatecReceiverFiles), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecRtkSurvey))
						{
							GnssRtkDriver adapter = new GnssRtkDriver(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_RtkSurvey));
							this._interfaceDictionary.Add(typeof(IBrasatecRtkSurvey), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecAntenna))
						{
							ProxyGnssAntenna adapter = new ProxyGnssAntenna(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Antenna));
							this._interfaceDictionary.Add(typeof(IBrasatecAntenna), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecElectronicBubble))
						{
							ElectronicBubbleSensor adapter = new ElectronicBubbleSensor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_ElectronicBubble));
							this._interfaceDictionary.Add(typeof(IBrasatecElectronicBubble), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecRtxQuickStartBeta))
						{
							RtxQuickStartSensor adapter = new RtxQuickStartSensor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_RtxQuickStart));
							this._interfaceDictionary.Add(typeof(IBrasatecRtxQuickStartBeta), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecTiltedMeasurementBeta))
						{
							TiltedMeasurementDriver adapter = new TiltedMeasurementDriver(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_TiltedMeasurement));
							this._interfaceDictionary.Add(typeof(IBrasatecTiltedMeasurementBeta), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecNmeaOutputBeta))
						{
							NmeaOutputSensor adapter = new NmeaOutputSensor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_NMEAOutput));
							this._interfaceDictionary.Add(typeof(IBrasatecNmeaOutputBeta), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecOptionCode))
						{
							OptionCodeInstaller adapter = new OptionCodeInstaller(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_OptionCodes));
							this._interfaceDictionary.Add(typeof(IBrasatecOptionCode), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecRtkInitialization))
						{
							RtkInitializationFeature adapter = new RtkInitializationFeature(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_RtkInitialization));
							this._interfaceDictionary.Add(typeof(IBrasatecRtkInitialization), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecSubscriptions))
						{
							// GnssSubscriptions checks the connection again in its constructor and
							// throws NotConnectedException if the state has changed since the
							// check at the top of this method. Because of the ordering noted
							// above, nothing is cached in that case.
							GnssSubscriptions adapter = new GnssSubscriptions(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Subscriptions));
							this._interfaceDictionary.Add(typeof(IBrasatecSubscriptions), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecSessionInfo))
						{
							SessionInfoAdapter adapter = new SessionInfoAdapter(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_SessionInfo));
							this._interfaceDictionary.Add(typeof(IBrasatecSessionInfo), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecRadioConfigurationGnss))
						{
							BrasatecRadioConfigurationGnss adapter = new BrasatecRadioConfigurationGnss(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_RadioConfigurationGnss));
							this._interfaceDictionary.Add(typeof(IBrasatecRadioConfigurationGnss), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecInertialNavigation))
						{
							InertialNavigationSensor adapter = new InertialNavigationSensor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_InertialNavigation));
							this._interfaceDictionary.Add(typeof(IBrasatecInertialNavigation), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecCalibration))
						{
							SensorCalibration adapter = new SensorCalibration(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Calibration));
							this._interfaceDictionary.Add(typeof(IBrasatecCalibration), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						if (typeof(T) == typeof(IBrasatecCorrectionValues))
						{
							SensorCorrectionValues adapter = new SensorCorrectionValues(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.sp_InterfaceType_Corrections));
							this._interfaceDictionary.Add(typeof(IBrasatecCorrectionValues), adapter);
							return (T)(IBrasatecInterface)adapter;
						}
						// A supported type with no branch here is left to ProxySensor, still
						// inside the lock.
						return base.GetInterface<T>();
					}
				}
				else
					return default(T);
			}
			// Reached only when the sensor is not connected; that case is checked before support,
			// so even unsupported types throw here rather than returning default(T).
			throw new NotConnectedException();
		}
	}
}

/*
 * Adapts a native total-station measurement proxy to the managed BrasatecMeasurementBase API.
 * Managed enums are translated to and from proxy enums through the nested MappingTable subclasses.
 * Parameters are created as bridge objects wrapping proxy parameters, and Measure unwraps them
 * again into a proxy settings object before calling the native measurement. Each returned proxy
 * observation is then converted into the matching managed observation type. Every method except
 * the event accessors first checks that the cached sensor is connected. State-change callbacks
 * from the proxy reach subscribers through a listener bridge container and an event invoke queue.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace TotalStationCalibration
{
    /// <summary>
    /// Each public operation forwards to the proxy obtained in the constructor. It translates
    /// arguments and results between managed and proxy types on the way.
    /// </summary>
    internal class TotalStationMeasurement : BrasatecMeasurementBase
    {
        /// <summary>
        /// Supplies the connection state checked before each call, and is passed to the listener
        /// bridge container.
        /// </summary>
        private readonly CachingSensor proxySensor;
        private readonly IBrasatecMeasurementProxy measurementProxy;
        /// <summary>
        /// Reassigned on every Measure call, so it holds the settings of the most recent
        /// measurement.
        /// </summary>
        private MeasurementSettingsProxy settingsProxy;
        /// <summary>
        /// Registers and unregisters proxy listeners through the add and remove delegates given in
        /// the constructor.
        /// </summary>
        private readonly ListenerBridgeContainer<MeasurementStateChangedEventArgs, MeasurementStateListener> measurementStateChangedListenerBridges;

        public TotalStationMeasurement(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;

            // The connection is checked before the measurement proxy is requested, so a
            // disconnected sensor never gets a proxy or a listener container.
            if (this.proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            measurementProxy = IBrasatecMeasurementProxy.getBrasatecMeasurement(interfaceProxy);
            // The container receives the proxy's own add and remove methods, so subscribing to
            // MeasurementStateChanged registers a native listener.
            measurementStateChangedListenerBridges = new ListenerBridgeContainer<MeasurementStateChangedEventArgs, MeasurementStateListener>(proxySensor, measurementProxy.addMeasurementStateChangedListener, measurementProxy.removeMeasurementStateChangedListener);
        }

        #region Listener

        public override event EventHandler<MeasurementStateChangedEventArgs> MeasurementStateChanged
        {
            // Unlike the other members, subscribing and unsubscribing do not check the connection
            // state.
            add { measurementStateChangedListenerBridges.Add(value); }
            remove { measurementStateChangedListenerBridges.Remove(value); }
        }

        #endregion

        #region BrasatecMeasurement overrides

        public override IEnumerable<MeasurementType> ListSupportedMeasurementTypes()
        {
            if (proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            // The proxy list is fetched when this query is built, after the connection check. Each
            // value is mapped back to the managed enum only when the caller enumerates the result.
            return from x in measurementProxy.listSupportedMeasurementTypes()
            select MeasurementTypeMap.Map.MapValueToKey(x);
        }

        public override IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes(MeasurementType measurementType)
        {
            if (proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            // The managed measurement type is translated to its proxy value before the proxy is
            // queried. The returned parameter types are mapped back lazily, as in
            // ListSupportedMeasurementTypes.
            return from x in measurementProxy.listSupportedMeasurementParameterTypes(MeasurementTypeMap.Map.MapKeyToValue(measurementType))
                select MeasurementParameterMap.Map.MapValueToKey(x);
        }

        public override IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType)
        {
            if (proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            // The proxy parameter is created before the switch, so an unsupported type reaches the
            // proxy before the ArgumentOutOfRangeException below.
            IMeasurementParameterProxy proxyMeasurementParameter = measurementProxy.createMeasurementParameter(MeasurementParameterMap.Map.MapKeyToValue(measurementParameterType));

            // Picks the bridge class that wraps the proxy parameter. Mode is wrapped by the speed
            // bridge, and the five cases match the five entries of MeasurementParameterMap.
            switch (measurementParameterType)
            {
                case MeasurementParameterType.Angles:
                    return new MeasurementAngleBridge(proxyMeasurementParameter);
                case MeasurementParameterType.Mode:
                    return new MeasurementSpeedBridge(proxyMeasurementParameter);
                case MeasurementParameterType.EdmTimeout:
                    return new MeasurementEdmTimeoutBridge(proxyMeasurementParameter);
                case MeasurementParameterType.Distance:
                    return new MeasurementDistanceBridge(proxyMeasurementParameter);
                case MeasurementParameterType.DistancePrecision:
                    return new MeasurementPrecisionBridge(proxyMeasurementParameter);
                default:
                    throw new ArgumentOutOfRangeException("measurementParameterType");
            }
        }

        public override IObservationContainer Measure(MeasurementSettings measurementSettings)
        {
            if (proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            if (measurementSettings == null)
                throw new ArgumentNullException("measurementSettings");

            // Parameters are usable here only when they expose their proxy object through
            // IProxyObjectHolder. These are the bridge objects handed out by
            // CreateMeasurementParameter.
            IEnumerable<IMeasurementParameter> measurementParameters = measurementSettings.MeasurementParameters;
            MeasurementParameterVector proxyCollection = new MeasurementParameterVector();

            foreach (var measurementParameter in measurementParameters)
            {
                IProxyObjectHolder<IMeasurementParameterProxy> proxyHolder = measurementParameter as IProxyObjectHolder<IMeasurementParameterProxy>;

                // Any other IMeasurementParameter implementation aborts the call before the native
                // measurement starts. Parameters already added to the vector are discarded with
                // it.
                if (proxyHolder == null)
                    throw new ArgumentException("Unknown Measurement parameter subclass", "measurementSettings");

                proxyCollection.Add(proxyHolder.ProxyObject);
            }

            // The managed measurement type is mapped to its proxy value, and the settings are kept
            // in the field for the native call.
            settingsProxy = new MeasurementSettingsProxy(MeasurementTypeMap.Map.MapKeyToValue(measurementSettings.MeasurementType), proxyCollection);

            TSObservationContainerProxy result;

            try
            {
                result = measurementProxy.measure(settingsProxy);
            }
            catch (InvalidMeasurementException ex)
            {
                // A failed measurement is rethrown with the partial data from
                // getLastMeasurementData converted to managed observations. The four flags are
                // copied from the caught exception, so callers can inspect both what was measured
                // and why it was rejected.
                throw new InvalidMeasurementException(ToObservationContainer(measurementProxy.getLastMeasurementData()), ex.IsTiltOutOfRange, ex.IsStdDevNotReached, ex.IsWrongTargetDistance, ex.MultipleReflectiveObjectsDetected);
            }
            return ToObservationContainer(result);
        }

        /// <summary>
        /// ToList converts every observation at once. A single unsupported observation type
        /// therefore makes the whole conversion throw, including the conversion inside the
        /// exception path of Measure.
        /// </summary>
        internal static IObservationContainer ToObservationContainer(TSObservationContainerProxy tsObservationContainerProxy)
        {
            return new ObservationContainer(tsObservationContainerProxy.getObservations().Select(MapToIObservation).ToList());
        }

        /// <summary>
        /// Dispatches on the proxy's observation type. Each branch uses the matching static
        /// accessor on ITSObservationProxy to get the typed proxy, then copies its values into a
        /// managed observation.
        /// </summary>
        private static IObservation MapToIObservation(ITSObservationProxy observationProxy)
        {
            TSObservationTypeProxy proxyType = observationProxy.getObservationType();

            if (TSObservationTypeProxy.OT_AngleObservation == proxyType)
            {
                SphericalAnglesProxy proxyAngles = ITSObservationProxy.getAngleObservation(observationProxy).getAngles();
                return new AngleObservation(new SphericalAngles(proxyAngles.getHorizontalAngle(), proxyAngles.getVerticalAngle()));
            }
            if (TSObservationTypeProxy.OT_AngleObservationPrecision == proxyType)
            {
                IAnglePrecisionObservationProxy proxyObservation = ITSObservationProxy.getAnglePrecisionObservation(observationProxy);
                return new AnglePrecisionObservation(proxyObservation.getHorizontalAnglePrecision(), proxyObservation.getVerticalAnglePrecision());
            }
            if (TSObservationTypeProxy.OT_AngleObservationAccuracy == proxyType)
            {
                IAngleAccuracyObservationProxy proxyObservation = ITSObservationProxy.getAngleAccuracyObservation(observationProxy);
                return new AngleAccuracyObservation(proxyObservation.getHorizontalAngleAccuracy(), proxyObservation.getVerticalAngleAccuracy());
            }
            if (TSObservationTypeProxy.OT_DistanceObservationAccuracy == proxyType)
            {
                return new DistanceAccuracyObservation(ITSObservationProxy.getDistanceAccuracyObservation(observationProxy).getSlopeDistanceAccuracy());
            }
            if (TSObservationTypeProxy.OT_DistanceObservation == proxyType)
            {
                return new DistanceObservation(ITSObservationProxy.getDistanceObservation(observationProxy).getSlopeDistance());
            }
            if (TSObservationTypeProxy.OT_DistanceObservationPrecision == proxyType)
            {
                return new DistancePrecisionObservation(ITSObservationProxy.getDistancePrecisionObservation(observationProxy).getSlopeDistancePrecision());
            }
            if (TSObservationTypeProxy.OT_TiltObservation == proxyType)
            {
                var pxy = ITSObservationProxy.getTiltObservation(observationProxy);
                // The tilt state is translated through TiltStateMap from the proxy value back to
                // the managed TiltState.
                return new TiltObservation(pxy.getTrunnion(), pxy.getSighting(), TiltStateMap.Map.MapValueToKey(pxy.getState()));
            }
            if (TSObservationTypeProxy.OT_TimeObservation == proxyType)
            {
                ITimeObservationProxy pxy = ITSObservationProxy.getTimeObservation(observationProxy);
                // The proxy time is read as seconds after the Unix epoch. For example, 90 seconds
                // yields 1970-01-01 00:01:30. The DateTime built here has Kind Unspecified.
                DateTime dt = new DateTime(1970, 1, 1, 0, 0, 0);
                // The tick count is passed through unchanged alongside the converted time.
                return new TimeObservation(dt.AddSeconds(pxy.getTimeUtc()), pxy.getTickCount());
            }
            if (TSObservationTypeProxy.OT_FieldCalibrationStatus == proxyType)
            {
                IFieldCalibrationStatusObservationProxy pxy = ITSObservationProxy.getFieldCalibrationStatusObservation(observationProxy);
                return new FieldCalibrationStatusObservation(FieldCalibrationStatusMap.Map.MapValueToKey(pxy.getFieldCalibrationStatus()));
            }
            // Reached by any observation type not matched above.
            throw new ArgumentException("observationProxy is not supported for mapping");
        }

        public override void CancelMeasure()
        {
            if (proxySensor.ConnectionState != Brimeto.Brasatec.Connection.ConnectionState.Connected)
                throw new NotConnectedException();

            // Cancelling is forwarded to the proxy only when the sensor is connected.
            measurementProxy.cancelMeasure();
        }

        #endregion
        
        #region Mapping tables

        /// <summary>
        /// Each table's Fill pairs a managed value with its proxy counterpart. MapKeyToValue turns
        /// managed into proxy values, and MapValueToKey turns proxy into managed values.
        /// </summary>
        private class MeasurementStateMap : MappingTable<MeasurementStateMap, MeasurementState, MeasurementStateProxy>
        {
            protected override void Fill()
            {
                Add(MeasurementState.NotMeasuring, MeasurementStateProxy.MS_NotMeasuring);
                Add(MeasurementState.Measuring, MeasurementStateProxy.MS_Measuring);
                Add(MeasurementState.Cancelling, MeasurementStateProxy.MS_Cancelling);
            }
        }

        /// <summary>
        /// Only Angles and AnglesAndDistance have proxy equivalents, so Measure and
        /// ListSupportedMeasurementParameterTypes can translate only these two measurement types.
        /// </summary>
        private class MeasurementTypeMap : MappingTable<MeasurementTypeMap, MeasurementType, MeasurementTypeProxy>
        {
            protected override void Fill()
            {
                Add(MeasurementType.Angles, MeasurementTypeProxy.MT_Angles);
                Add(MeasurementType.AnglesAndDistance, MeasurementTypeProxy.MT_AnglesAndDistance);
            }
        }

        private class MeasurementParameterMap : MappingTable<MeasurementParameterMap, MeasurementParameterType, MeasurementParameterTypeProxy>
        {
            protected override void Fill()
            {
                Add(MeasurementParameterType.DistancePrecision, MeasurementParameterTypeProxy.MPT_DistancePrecision);
                Add(MeasurementParameterType.EdmTimeout, MeasurementParameterTypeProxy.MPT_EdmTimeout);
                Add(MeasurementParameterType.Mode, MeasurementParameterTypeProxy.MPT_Mode);
                Add(MeasurementParameterType.Distance, MeasurementParameterTypeProxy.MPT_Distance);
                Add(MeasurementParameterType.Angles, MeasurementParameterTypeProxy.MPT_Angles);
            }
        }

        private class TiltStateMap : MappingTable<TiltStateMap, Brimeto.Brasatec.Interfaces.Tilt.TiltState, TiltStateProxy>
        {
        }

        private class FieldCalibrationStatusMap : MappingTable<FieldCalibrationStatusMap, FieldCalibrationStatus, FieldCalibrationStatusProxy>
        {
        }

        #endregion

        #region Listener impl.

        /// <summary>
        /// Native listener registered through the bridge container. It turns each proxy state
        /// callback into managed event args.
        /// </summary>
        private class MeasurementStateListener : IMeasurementStateChangedListenerProxy, IListenerBridge<MeasurementStateChangedEventArgs>
        {
            public IEventInvokeQueue<MeasurementStateChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<MeasurementStateChangedEventArgs> EventHandler { get; set; }

            public override void measurementStateChanged(MeasurementStateChangedEventProxy arg0)
            {
                // The queue is read into a local once, so a concurrent reset of the property to
                // null between the check and the Enqueue cannot cause a failure. Callbacks that
                // arrive while no queue is set are dropped.
                IEventInvokeQueue<MeasurementStateChangedEventArgs> invokeQueue = EventInvokeQueue;
                if (invokeQueue == null)
                    return;

                // The handler is not called here. The mapped state is enqueued, and delivery to
                // subscribers is left to the queue.
                invokeQueue.Enqueue(new MeasurementStateChangedEventArgs(MeasurementStateMap.Map.MapValueToKey(arg0.getMeasurementState())));
            }
        }

        #endregion
    }
}

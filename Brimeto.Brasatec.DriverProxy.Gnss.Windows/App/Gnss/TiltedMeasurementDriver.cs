/*
 * Forwards tilted-measurement requests to a receiver proxy that the constructor gets once from the
 * interface proxy. Each start, stop and calibration call first reads the sensor's ConnectionState
 * and throws NotConnectedException unless it is Connected; only then is the proxy called. Event
 * handlers are not sent to the receiver directly but go into two ListenerBridgeContainer
 * instances, each built with the sensor and the proxy's matching add and remove listener methods.
 * Start and stop share one lock, so they run one at a time on a driver.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace App.Gnss
{
    /// <summary>
    /// Bridges tilted measurement to the proxy receiver; each action first requires a Connected
    /// sensor.
    /// </summary>
    internal class TiltedMeasurementDriver : BrasatecTiltedMeasurementBase
    {
        /// <summary>
        /// The same sensor goes to the base and to both listener containers, and its
        /// ConnectionState is the only gate on the actions below.
        /// </summary>
        private readonly ProxyGnssSensor proxySensor;
        
        /// <summary>
        /// Set once in the constructor; every start, stop and calibration call goes through this
        /// object.
        /// </summary>
        private readonly IBrasatecTiltedMeasurementProxy proxyTiltedMeasurement;

        /// <summary>
        /// Built with the proxy's addPositionListener and removePositionListener, so handlers reach
        /// the receiver only through this container.
        /// </summary>
        private readonly ListenerBridgeContainer<PositioningObservationEventArgs, PositionListener> newPositioningObservationsContainer;

        private readonly ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener> streamingStateChangedContainer;

        /// <summary>
        /// Adding or removing a handler makes no connection check of its own here; that is left to
        /// the container.
        /// </summary>
        public override event System.EventHandler<PositioningObservationEventArgs> NewPositioningObservations
        {
            add
            {
                newPositioningObservationsContainer.Add(value);
            }
            remove
            {
                newPositioningObservationsContainer.Remove(value);
            }
        }
        
        public sealed override event System.EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged
        {
            add
            {
                streamingStateChangedContainer.Add(value);
            }
            remove
            {
                streamingStateChangedContainer.Remove(value);
            }
        }

        /// <summary>
        /// Keeps start and stop from running at the same time on this driver.
        /// </summary>
        private readonly object positioningLock;

        public TiltedMeasurementDriver(ProxyGnssSensor proxySensor, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy interfaceProxy)
            : base(proxySensor)
        {
            this.proxySensor = proxySensor;
            // Must be assigned before the containers below are built, because their constructors
            // take method groups bound to this field.
            this.proxyTiltedMeasurement = IBrasatecTiltedMeasurementProxy.getBrasatecTiltedMeasurement(interfaceProxy);
            this.positioningLock = new object();
            this.newPositioningObservationsContainer = new ListenerBridgeContainer<PositioningObservationEventArgs, PositionListener>(proxySensor, this.proxyTiltedMeasurement.addPositionListener, this.proxyTiltedMeasurement.removePositionListener);
            this.streamingStateChangedContainer = new ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener>(proxySensor, this.proxyTiltedMeasurement.addStreamingStateChangedListener, this.proxyTiltedMeasurement.removeStreamingStateChangedListener);
        }

        public override TiltSensorCalibrationState GetTiltSensorCalibrationState()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            // The proxy state is turned back into the public enum through TiltCalibrationStateMap.
            return TiltCalibrationStateMap.Map.MapValueToKey(proxyTiltedMeasurement.getTiltSensorCalibrationState());
        }

        public override void StartPositioning()
        {
            lock (positioningLock)
            {
                // The check runs inside the lock, so a start and a stop called together each see
                // the connection state in turn before calling the proxy.
                if (proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // Unlike PositioningDriver, no settings are passed and none are kept, so stop is
                // always forwarded.
                proxyTiltedMeasurement.startPositioning();
            }
        }
        public override void StopPositioning()
        {
            lock (positioningLock)
            {
                if (proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // Forwarded even if StartPositioning was never called on this driver; how the
                // receiver treats a stop without a start is left to the proxy.
                proxyTiltedMeasurement.stopPositioning();
            }
        }

        private void StreamingStateChangedHandler(object sender, StreamingStateChangedEventArgs args) 
        {
            StreamingState = args.StreamingState;
        }

        /// <summary>
        /// Declares no Fill override of its own, so the mapping used above depends wholly on the
        /// MappingTable base.
        /// </summary>
        private class TiltCalibrationStateMap : MappingTable<TiltCalibrationStateMap, TiltSensorCalibrationState , TiltSensorCalibrationStateProxy>
        {}
    }
}

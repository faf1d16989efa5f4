/*
 * Bridges the instrument's native tilt proxy to BrasatecTiltBase. The constructor requires a
 * Connected CachingSensor, resolves the tilt proxy, and builds two ListenerBridgeContainers from
 * the proxy's add and remove listener methods, and the .NET events hand their handlers to these
 * containers. Native callbacks arrive in the inner listener classes, which translate proxy tilt
 * states through TiltStateMap and enqueue event args on their invoke queue. Queries and streaming
 * control call the proxy directly, and the streaming methods keep StreamingState in step with the
 * outcome.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Tilt;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Tilt;

namespace TotalStationCalibration
{
    /// <summary>
    /// Adapts the instrument's tilt proxy to BrasatecTiltBase: every public call checks the connection
    /// first and throws NotConnectedException when it is not Connected.
    /// </summary>
    class TiltSensor : BrasatecTiltBase
    {
        private readonly CachingSensor m_proxySensor;
        private readonly IBrasatecTiltProxy m_proxy;

        /// <summary>
        /// Each container is built with the sensor and a matching pair of proxy add and remove
        /// listener methods, one pair for tilt values and one for tilt state.
        /// </summary>
        private readonly ListenerBridgeContainer<TiltChangedEventArgs, TiltChangedListener> m_tiltChangedContainer;
        private readonly ListenerBridgeContainer<TiltStateChangedEventArgs, TiltStateChangedListener> m_tiltStateChangedContainer;

        public TiltSensor(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            m_proxySensor = proxySensor;

            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            // This is resolved only after the connection check, so construction fails with
            // NotConnectedException before any proxy lookup.
            m_proxy = IBrasatecTiltProxy.getBrasatecTilt(interfaceProxy);

            m_tiltChangedContainer = new ListenerBridgeContainer<TiltChangedEventArgs, TiltChangedListener>(
                m_proxySensor,
                m_proxy.addTiltChangedListener,
                m_proxy.removeTiltChangedListener);
            
            m_tiltStateChangedContainer = new ListenerBridgeContainer<TiltStateChangedEventArgs, TiltStateChangedListener>(
               m_proxySensor,
               m_proxy.addTiltStateChangedListener,
               m_proxy.removeTiltStateChangedListener);
        }

        /// <summary>
        /// Subscribing and unsubscribing only forward the handler to the container; the event
        /// itself raises nothing in this class.
        /// </summary>
        public override event EventHandler<TiltChangedEventArgs> TiltChanged
        {
            add { m_tiltChangedContainer.Add(value); }
            remove { m_tiltChangedContainer.Remove(value); }
        }

        public override event EventHandler<TiltStateChangedEventArgs> TiltStateChanged
        {
            add { m_tiltStateChangedContainer.Add(value); }
            remove { m_tiltStateChangedContainer.Remove(value); }
        }

        public override IEnumerable<TiltState> ListSupportedTiltStates()
        {
            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            var result = m_proxy.listSupportedTiltStates();

            // The proxy is called right away, but Select is lazy, so each native state is mapped
            // to TiltState only when the caller enumerates the result.
            return result.Select(proxy => TiltStateMap.Map.MapValueToKey(proxy));
        }

        public override LevelTilt GetTilt()
        {
            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            var result = m_proxy.getTilt();

            // Builds a managed LevelTilt from the proxy reading, mapping the state back through
            // TiltStateMap and passing trunnion and sighting as returned.
            return new LevelTilt(
                TiltStateMap.Map.MapValueToKey(result.getTiltState()),
                result.getTrunnion(),
                result.getSighting());
        }

        public override void StartStreamingTiltValues()
        {
            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            try
            {
                // StreamingState moves to Starting, then to Started once the proxy call returns.
                // If the call throws, the state is set to Stopped and the exception is rethrown
                // unchanged, so it never stays at Starting.
                StreamingState = StreamingState.Starting;
                
                m_proxy.startStreamingTiltValues();
                
                StreamingState = StreamingState.Started;
            }
            catch (Exception)
            {
                StreamingState = StreamingState.Stopped;
                throw;
            }
        }

        public override void StopStreamingTiltValues()
        {
            if (!(m_proxySensor.ConnectionState == ConnectionState.Connected))
                throw new NotConnectedException();

            try
            {
                // This mirrors starting: Stopping, then Stopped on success. On failure the state
                // is set to Started regardless of its value before the call, and the exception is
                // rethrown.
                StreamingState = StreamingState.Stopping;
                
                m_proxy.stopStreamingTiltValues();
                
                StreamingState = StreamingState.Stopped;
            }
            catch (Exception)
            {
                StreamingState = StreamingState.Started;
                throw;
            }
        }

        #region inner classes

        /// <summary>
        /// Pairs each of the five managed TiltState values with its native TiltStateProxy. This
        /// class only looks up in the native-to-managed direction, through MapValueToKey.
        /// </summary>
        private class TiltStateMap : MappingTable<TiltStateMap, TiltState, TiltStateProxy>
        {
            protected override void Fill()
            {
                Add(TiltState.Ok, TiltStateProxy.TS_Ok);
                Add(TiltState.OutOfRange, TiltStateProxy.TS_OutOfRange);
                Add(TiltState.Unknown, TiltStateProxy.TS_Unknown);
                Add(TiltState.NeedsCalibration, TiltStateProxy.TS_NeedsCalibration);
                Add(TiltState.NeedsCheck, TiltStateProxy.TS_NeedsCheck);
            }
        }

        private class TiltChangedListener : ITiltChangedListenerProxy, IListenerBridge<TiltChangedEventArgs>
        {
            #region IListenerBridge<TiltChangedEventArgs> Members

            /// <summary>
            /// The callback reads this once into a local, and while it is null, incoming native
            /// tilt events are dropped.
            /// </summary>
            public IEventInvokeQueue<TiltChangedEventArgs> EventInvokeQueue { get; set; }
            public EventHandler<TiltChangedEventArgs> EventHandler { get; set; }
            public SensorBase Sensor { get; set; }

            #endregion

            public override void tiltChanged(TiltChangedEventProxy tiltChangedEvent)
            {
                // The tilt is read from the native event before the queue check, so it is fetched
                // even when the event is then discarded.
                var tilt = tiltChangedEvent.getTilt();
                
                // Copying to a local means a concurrent reset to null between the check and
                // Enqueue cannot cause a NullReferenceException.
                var result = EventInvokeQueue;
                if (result == null)
                    return;

                result.Enqueue(new TiltChangedEventArgs(new LevelTilt(TiltStateMap.Map.MapValueToKey(tilt.getTiltState()), tilt.getTrunnion(), tilt.getSighting())));
            }
        }

        private class TiltStateChangedListener : ITiltStateChangedListenerProxy, IListenerBridge<TiltStateChangedEventArgs>
        {
            #region IListenerBridge<TiltStateChangedEventArgs> Members

            public IEventInvokeQueue<TiltStateChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<TiltStateChangedEventArgs> EventHandler { get; set; }

            #endregion

            public override void tiltStateChanged(TiltStateChangedEventProxy tiltStateChangedEvent)
            {
                // The same null-queue rule applies as in TiltChangedListener: with no queue the
                // change is dropped; otherwise the native state is mapped to TiltState and
                // enqueued.
                var result = this.EventInvokeQueue;
                if (result == null)
                    return;

                result.Enqueue(new TiltStateChangedEventArgs(TiltStateMap.Map.MapValueToKey(tiltStateChangedEvent.getTiltState())));
            }
        }
        #endregion
    }
}

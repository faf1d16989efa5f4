/*
 * Adapts a GNSS positioning proxy to the BrasatecPositioningBase API. Parameter types are
 * translated through the nested two-entry mapping table, parameters are created as wrappers around
 * proxy objects, and start and stop calls are forwarded with the wrapped proxy objects. Nearly
 * every public method first checks that the sensor is connected and throws NotConnectedException
 * otherwise. Event subscriptions are routed into listener containers built from the proxy's add
 * and remove listener methods. Start and stop share one lock, so they cannot interleave.
 */
using System;
using System.Collections.Generic;
using System.Linq;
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
    internal class PositioningDriver : BrasatecPositioningBase
    {
        private readonly ProxyGnssSensor proxySensor;
        
        /// <summary>
        /// Holds the settings passed to the last StartPositioning whose proxy call returned; it is
        /// assigned only after startPositioning succeeds.
        /// </summary>
        private PositioningSettings snPositioningSettings;

        /// <summary>
        /// Proxy-side settings built by the most recent StartPositioning. StopPositioning uses this
        /// being non-null to tell whether positioning was ever started, and it is never reset to
        /// null.
        /// </summary>
        private PositioningSettingsProxy proxyPositioningSettings;
        
        private readonly IBrasatecPositioningProxy proxyPositioning;

        /// <summary>
        /// Each container receives the sensor and the proxy's add and remove listener methods; the
        /// event accessors below hand subscribed handlers to them.
        /// </summary>
        private readonly ListenerBridgeContainer<PositioningObservationEventArgs, PositionListener> newPositioningObservationsContainer;

        private readonly ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener> streamingStateChangedContainer;

        public override event EventHandler<PositioningObservationEventArgs> NewPositioningObservations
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
        public sealed override event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged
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
        /// Serializes StartPositioning and StopPositioning, so a stop cannot run while settings are
        /// being built or sent.
        /// </summary>
        private readonly object positioningLock;

        public PositioningDriver(ProxyGnssSensor proxySensor, Brimeto.Brasatec.DriverProxy.Common.Wrapper.IBrasatecInterfaceProxy interfaceProxy)
            : base(proxySensor)
        {
            this.proxySensor = proxySensor;
            this.proxyPositioning = IBrasatecPositioningProxy.getBrasatecPositioning(interfaceProxy);
            this.positioningLock = new object();
            this.newPositioningObservationsContainer = new ListenerBridgeContainer<PositioningObservationEventArgs, PositionListener>(proxySensor, this.proxyPositioning.addPositionListener, this.proxyPositioning.removePositionListener);
            this.streamingStateChangedContainer = new ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener>(proxySensor, this.proxyPositioning.addStreamingStateChangedListener, this.proxyPositioning.removeStreamingStateChangedListener);
        }

        /// <summary>
        /// Because this is an iterator, the connection check and the proxy query run only when the
        /// result is first enumerated, not when the method is called. Each proxy value is mapped
        /// back to its public enum through the nested table.
        /// </summary>
        public override IEnumerable<PositioningParameterType> ListSupportedPositioningParameterTypes() 
        {
            ConnectionState connectionState = proxySensor.ConnectionState;
            if (connectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            PositioningParameterTypeVector positioningParameterTypeVector = proxyPositioning.listSupportedPositioningParameterTypes();
            foreach (PositioningParameterTypeProxy positioningParameterType in positioningParameterTypeVector)
            {
                yield return PositioningParameterTypeMap.Map.MapValueToKey(positioningParameterType);
            }
        }

        public override IPositioningParameter CreatePositioningParameter(PositioningParameterType positioningParameterType)
        {
            ConnectionState connectionState = proxySensor.ConnectionState;
            // Any state other than Connected breaks out of the switch and reaches the
            // NotConnectedException at the end.
            switch (connectionState)
            {
                default:
                    {
                        break;
                    }
                case ConnectionState.Connected:
                    {
                        // Contains enumerates the iterator at once, so this repeats the connection
                        // check and queries the proxy for its supported list on every call.
                        if (!ListSupportedPositioningParameterTypes().Contains(positioningParameterType))
                        {
                            throw new ArgumentException("Given positioning parameter type is not supported.", "positioningParameterType");
                        }
                        // A type the proxy reports as supported but that has no case here falls
                        // through to ArgumentOutOfRangeException. For example, MotionState maps to
                        // PPT_MotionState, the proxy creates that parameter, and it is returned
                        // wrapped in PositioningMotionState.
                        switch (positioningParameterType)
                        {
                            case PositioningParameterType.MotionState:
                            {
                                return new PositioningMotionState(proxyPositioning.createPositioningParameter(PositioningParameterTypeMap.Map.MapKeyToValue(positioningParameterType)));
                            }
                            case PositioningParameterType.PositionRate:
                            {
                                return new PositioningRate(proxyPositioning.createPositioningParameter(PositioningParameterTypeMap.Map.MapKeyToValue(positioningParameterType)));
                            }
                        }
                        throw new ArgumentOutOfRangeException("positioningParameterType");
                    }
            }
            throw new NotConnectedException();
        }
        public override void StartPositioning(PositioningSettings settings)
        {
            lock (positioningLock)
            {
                if (proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // A fresh proxy settings object is built on each start. Only parameters that
                // expose a proxy object can be passed on; any other implementation causes an
                // ArgumentException.
                proxyPositioningSettings = new PositioningSettingsProxy();
                foreach (IPositioningParameter parameter in settings.Parameters)
                {
                    if (parameter is IProxyObjectHolder<IPositioningParameterProxy>)
                    {
                        proxyPositioningSettings.add((parameter as IProxyObjectHolder<IPositioningParameterProxy>).ProxyObject);
                        continue;
                    }
                    throw new ArgumentException("Unknown parameter subclass", "settings");
                }
                proxyPositioning.startPositioning(proxyPositioningSettings);
                snPositioningSettings = settings;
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
                // Forwards the stop only if some StartPositioning has built proxy settings; before
                // the first start, the call does nothing beyond the connection check.
                if (proxyPositioningSettings != null)
                {
                    proxyPositioning.stopPositioning();
                }
            }
        }

        private void StreamingStateChangedHandler(object sender, StreamingStateChangedEventArgs args) 
        {
            // Copies the streaming state carried by the event into the base class property.
            StreamingState = args.StreamingState;
        }

        /// <summary>
        /// Fixed two-way mapping between the public parameter enum and the proxy enum; Fill
        /// registers the two pairs, MotionState and PositionRate.
        /// </summary>
        internal class PositioningParameterTypeMap : MappingTable<PositioningParameterTypeMap, PositioningParameterType, PositioningParameterTypeProxy>
        {

            protected override void Fill() 
            {
                base.Add(PositioningParameterType.MotionState, PositioningParameterTypeProxy.PPT_MotionState);
                base.Add(PositioningParameterType.PositionRate, PositioningParameterTypeProxy.PPT_PositionRate);
            }
        }
    }
}

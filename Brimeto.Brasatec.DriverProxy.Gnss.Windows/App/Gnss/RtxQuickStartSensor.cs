/*
 * Exposes the RTX quick start functions of a connected GNSS sensor through a driver proxy.
 * Construction requires the sensor to be connected. It then obtains the quick start proxy
 * interface and creates a listener bridge container holding the proxy's add and remove listener
 * methods, and RtxInitializationStateChanged subscriptions go to that container. Command methods
 * recheck the connection before each proxy call, while CurrentState reads the proxy directly. A
 * four-entry table translates state values between the public enum and the proxy enum, both for
 * polled state and for update callbacks, which are placed on an event queue.
 */
namespace App.Gnss
{
    using System;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
    using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
    using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
    using Brimeto.Brasatec.Interfaces.Gnss;
    using Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart;

    class RtxQuickStartSensor : BrasatecRtxQuickStartBetaBase
    {
        /// <summary>
        /// The sensor is kept so that each command can check its connection state at call time, not
        /// just at construction.
        /// </summary>
        private readonly ProxyGnssSensor sensor;
        private readonly IBrasatecRTXQuickStartProxy proxyInterface;
        private readonly ListenerBridgeContainer<RtxInitializationStateChangedEventArgs, RtxInitializationStateListener> rtxInitializationStateChangedListenerBridgeContainerField;

        public RtxQuickStartSensor (ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.sensor = proxySensor;
            
            // The check happens before any proxy interface is requested, so constructing against
            // an unconnected sensor throws without touching the proxy.
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            this.proxyInterface = IBrasatecRTXQuickStartProxy.getBrasatecRTXQuickStart(interfaceProxy);
            // The container is given the proxy's add and remove listener methods, so registering
            // the proxy-side listener is left to it.
            this.rtxInitializationStateChangedListenerBridgeContainerField = new ListenerBridgeContainer<RtxInitializationStateChangedEventArgs, RtxInitializationStateListener> ( proxySensor, proxyInterface.addRTXInitializationStateListener, proxyInterface.removeRTXInitializationStateListener);
        }

        /// <summary>
        /// Handlers are not kept in a delegate field here; subscribing and unsubscribing go
        /// straight to the bridge container.
        /// </summary>
        public override event EventHandler<RtxInitializationStateChangedEventArgs> RtxInitializationStateChanged
        {
            add
            {
                this.rtxInitializationStateChangedListenerBridgeContainerField.Add(value);
            }
            remove
            {
                this.rtxInitializationStateChangedListenerBridgeContainerField.Remove(value);
            }
        }
        
        /// <summary>
        /// Keys are the public RtxInitializationState values and values are the proxy enum;
        /// MapValueToKey converts back, for example RIS_Initializing becomes Initializing.
        /// </summary>
        private class RtxInitializationStateMap : MappingTable<RtxInitializationStateMap, RtxInitializationState, RTXInitializationStateProxy>
        {
            protected override void Fill()
            {
                this.Add ( RtxInitializationState.NotInitializable, RTXInitializationStateProxy.RIS_NotInitializable);
                this.Add ( RtxInitializationState.Initializable, RTXInitializationStateProxy.RIS_Initializable);
                this.Add ( RtxInitializationState.Initializing, RTXInitializationStateProxy.RIS_Initializing);
                this.Add ( RtxInitializationState.Initialized, RTXInitializationStateProxy.RIS_Initialized);
            }
        }

        /// <summary>
        /// Unlike the command methods, this getter does not check the connection; the state is
        /// fetched from the proxy on every read.
        /// </summary>
        public override RtxInitializationState CurrentState
        {
            get
            {
                return RtxInitializationStateMap.Map.MapValueToKey( this.proxyInterface.getCurrentState() );
            }
        }

        /// <summary>
        /// The coordinates are copied into a CoordinatesProxy as latitude, longitude, height before
        /// the proxy call.
        /// </summary>
        public override void InitRtxReferencePosition(Coordinates coordinates)
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            this.proxyInterface.initRTXReferencePosition ( new CoordinatesProxy(coordinates.Latitude,coordinates.Longitude,coordinates.Height));
        }

        public override void CompleteInitialization()
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            this.proxyInterface.completeInitialization();
        }

        public override void CancelInitRtxReferencePosition()
        {
            if (this.sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            this.proxyInterface.cancelInitRTXReferencePosition();
        }

        /// <summary>
        /// Receives state updates from the proxy and turns them into
        /// RtxInitializationStateChangedEventArgs. Its queue and handler properties come from
        /// IListenerBridge and are set from outside this class.
        /// </summary>
        private class RtxInitializationStateListener : IRTXInitializationStateListenerProxy, IListenerBridge<RtxInitializationStateChangedEventArgs>
        {
            private IEventInvokeQueue<RtxInitializationStateChangedEventArgs> rtxInitializationStateListenerBridgeEventInvokeQueueField;
            private EventHandler<RtxInitializationStateChangedEventArgs> rtxInitializationStateListenerBridgeEventHandlerField;

            public IEventInvokeQueue<RtxInitializationStateChangedEventArgs> EventInvokeQueue
            {
                get
                {
                    return this.rtxInitializationStateListenerBridgeEventInvokeQueueField;
                }
                set
                {
                    this.rtxInitializationStateListenerBridgeEventInvokeQueueField = value;
                }
            }

            public EventHandler<RtxInitializationStateChangedEventArgs> EventHandler
            {
                get
                {
                    return this.rtxInitializationStateListenerBridgeEventHandlerField;
                }
                set
                {
                    this.rtxInitializationStateListenerBridgeEventHandlerField = value;
                }
            }

            public override void onRTXInitializationStateUpdate(RTXInitializationStateUpdateProxy rtxInitializationStateUpdate)
            {    
				// The queue is read into a local once, so a change to the property between the
				// null check and Enqueue cannot lead to a null dereference; without a queue the
				// update is dropped.
				IEventInvokeQueue<RtxInitializationStateChangedEventArgs> invokeQueue = this.EventInvokeQueue;
                if (invokeQueue == null)
                {
                    return;
                }
                // The handler is not invoked here; delivery is left to the queue, with the proxy
                // state mapped to the public enum first.
                invokeQueue.Enqueue( new RtxInitializationStateChangedEventArgs( RtxInitializationStateMap.Map.MapValueToKey(rtxInitializationStateUpdate.getState() )));
            }
        }
    }
}

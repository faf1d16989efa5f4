/*
 * Adapts the proxied advanced servo focus interface to the driver's base class. Every public
 * operation first requires the cached sensor to be connected. Parameter types are mapped between
 * driver and proxy enums, and parameter proxies returned by the device are wrapped in the matching
 * driver parameter classes. SetParameter accepts only wrappers that expose their proxy through
 * IProxyObjectHolder. Focus change notifications from the device pass through a listener bridge
 * into the ServoFocusChanged event.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation;
using Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced;
using Brimeto.Brasatec.Connection;
namespace TotalStationCalibration
{
    class ServoFocusAdvancedAdapter : BrasatecServoFocusAdvancedBase
    {
        private readonly CachingSensor sensor;
        private readonly IBrasatecServoFocusAdvancedProxy servoFocusAdvancedProxy;

        private readonly ListenerBridgeContainer<ServoFocusChangedEventArgs, ServoFocusChangedListener> listeners;

        public ServoFocusAdvancedAdapter(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            // Writes the backing field directly so the adapter starts Ready before any connection
            // check can throw.
            _servoFocusState = ServoFocusState.Ready;
            sensor = proxySensor;
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            servoFocusAdvancedProxy = IBrasatecServoFocusAdvancedProxy.getBrasatecServoFocusAdvanced(interfaceProxy);
            // The container receives the proxy's add and remove methods, so subscribing to
            // ServoFocusChanged is handled by the container rather than by this class.
            listeners = new ListenerBridgeContainer<ServoFocusChangedEventArgs, ServoFocusChangedListener>
                (sensor, servoFocusAdvancedProxy.addServoFocusChangedListener, servoFocusAdvancedProxy.removeServoFocusChangedListener);
        }

        public override event EventHandler<ServoFocusChangedEventArgs> ServoFocusChanged
        {
            add { listeners.Add(value); }
            remove { listeners.Remove(value); }
        }

        /// <summary>
        /// Receives callbacks from the proxy and turns each one into ServoFocusChangedEventArgs
        /// carrying only the focus distance.
        /// </summary>
        private class ServoFocusChangedListener : IServoFocusChangedListenerProxy , IListenerBridge<ServoFocusChangedEventArgs>
        {
            private IEventInvokeQueue<ServoFocusChangedEventArgs> eventInvokeQueue;
            private EventHandler<ServoFocusChangedEventArgs> eventHandler;

            public IEventInvokeQueue<ServoFocusChangedEventArgs> EventInvokeQueue
            {
                get { return eventInvokeQueue; }
                set { eventInvokeQueue = value; }
            }

            public EventHandler<ServoFocusChangedEventArgs> EventHandler
            {
                get { return eventHandler; }
                set { eventHandler = value; }
            }

            public override void servoFocusChanged(ServoFocusChangedEventProxy servoFocusChangedEvent)
            {
                // The queue is read into a local once, so a concurrent reset to null between the
                // check and Enqueue cannot cause a null dereference. Callbacks that arrive while
                // no queue is set are dropped.
                var queue = EventInvokeQueue;
                if (queue != null)
                {
                    queue.Enqueue(new ServoFocusChangedEventArgs(servoFocusChangedEvent.getFocusDistance()));
                }
            }
        }

        public override IEnumerable<ServoFocusParameterType> ListSupportedParameterTypes()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            ServoFocusParameterTypeVector types = servoFocusAdvancedProxy.listSupportedParameterTypes();
            // Select is lazy: the proxy list is fetched now, but each type is mapped only when the
            // caller enumerates the result, so a mapping failure surfaces at enumeration rather
            // than here.
            return types.Select(type => MappingTable<ServoFocusParameterTypeMapping, ServoFocusParameterType, ServoFocusParameterTypeProxy>.Map.MapValueToKey(type));
        }

        public override IServoFocusAdvancedParameter CreateParameter(ServoFocusParameterType servoFocusParameterType)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The device call is made before the switch. An unsupported type therefore reaches the
            // proxy first and throws ArgumentOutOfRangeException only afterwards.
            var parameterProxy = servoFocusAdvancedProxy.createParameter(MappingTable<ServoFocusParameterTypeMapping, ServoFocusParameterType, ServoFocusParameterTypeProxy>.Map.MapKeyToValue(servoFocusParameterType));
            // The wrapper class is picked from the requested type, not from anything the proxy
            // reports. For example, FocusMode yields a FocusModeParameter built over the returned
            // proxy.
            switch (servoFocusParameterType)
            {
                    case ServoFocusParameterType.SetFocusDistance: return new SetFocusDistanceParameter(parameterProxy);
                    case ServoFocusParameterType.FocusMode: return new FocusModeParameter(parameterProxy);
                    case ServoFocusParameterType.FocusAdvanced: return new FocusAdvancedParameter(parameterProxy);
            }
            throw new ArgumentOutOfRangeException("servoFocusParameterType");
        }

        internal class ServoFocusParameterTypeMapping : MappingTable<ServoFocusParameterTypeMapping, ServoFocusParameterType, ServoFocusParameterTypeProxy>
        {
        }

        public override void SetParameter(IServoFocusAdvancedParameter parameter)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Only the adapter's own wrappers carry a proxy object. Any other implementation of
            // the interface is rejected before the state changes.
            var proxyHolder = parameter as IProxyObjectHolder<IServoFocusAdvancedParameterProxy>;
            if (proxyHolder == null)
            {
                throw new ArgumentException("Unknown IServoFocusAdvancedParameter subclass", "parameter");
            }

            // The state is Busy for the duration of the device call, and the finally block returns
            // it to Ready even if setParameter throws.
            ServoFocusState = ServoFocusState.Busy;
            try
            {
                servoFocusAdvancedProxy.setParameter(proxyHolder.ProxyObject);
            }
            finally
            {
                ServoFocusState = ServoFocusState.Ready;
            }
        }

        public override IServoFocusAdvancedParameter GetParameter(ServoFocusParameterType parameter)
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // Mirrors CreateParameter but reads the device's current parameter; each call returns
            // a new wrapper around the returned proxy.
            var servoFocusAdvancedParameterProxy = servoFocusAdvancedProxy.getParameter(MappingTable<ServoFocusParameterTypeMapping, ServoFocusParameterType, ServoFocusParameterTypeProxy>.Map.MapKeyToValue(parameter));
            switch (parameter)
            {
                    case ServoFocusParameterType.SetFocusDistance: return new SetFocusDistanceParameter(servoFocusAdvancedParameterProxy);
                    case ServoFocusParameterType.FocusMode: return new FocusModeParameter(servoFocusAdvancedParameterProxy);
                    case ServoFocusParameterType.FocusAdvanced: return new FocusAdvancedParameter(servoFocusAdvancedParameterProxy);
            }
            throw new ArgumentOutOfRangeException("servoFocusParameterType");
        }
    }
}

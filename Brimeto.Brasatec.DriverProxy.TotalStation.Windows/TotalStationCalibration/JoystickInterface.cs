/*
 * Adapts the native joystick proxy to the public joystick API. Enum values cross the boundary
 * through two mapping tables, one for turn types and one for turning states: key-to-value on the
 * way in, value-to-key on the way out. Turns are created by the proxy and wrapped in
 * VariableDirectionTurn or PresetDirectionTurn, and StartJoystick later unwraps their proxy
 * object. Turning-state notifications arrive on a listener that queues converted event args. Event
 * subscriptions pass through a bridge container wired to the proxy's add and remove listener
 * methods.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Joystick;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace TotalStationCalibration
{
    internal class JoystickInterface : BrasatecJoystickBase
    {
        /// <summary>
        /// Only Variable and Preset are registered, so these are the only turn types that can cross
        /// between public and proxy values.
        /// </summary>
        private class TurnTypeMap : MappingTable<TurnTypeMap, JoystickTurnType, JoystickTurnTypeProxy>
        {
            protected override void Fill()
            {
                Add(JoystickTurnType.Variable, JoystickTurnTypeProxy.JTT_VariableDirection);
                Add(JoystickTurnType.Preset, JoystickTurnTypeProxy.JTT_PresetDirection);
            }
        }

        private class TurningStateMap : MappingTable<TurningStateMap, TurningState, TurningStateProxy>
        {
            protected override void Fill()
            {
                Add(TurningState.Starting, TurningStateProxy.TS_Starting);
                Add(TurningState.Turning, TurningStateProxy.TS_Turning);
                Add(TurningState.Stopping, TurningStateProxy.TS_Stopping);
                Add(TurningState.NotTurning, TurningStateProxy.TS_NotTurning);
            }
        }

        /// <summary>
        /// Receives native turning-state callbacks and turns each into a
        /// TurningStateChangedEventArgs placed on the queue that EventInvokeQueue points to.
        /// </summary>
        private class TurningStateListener : ITurningStateChangedListenerProxy, IListenerBridge<TurningStateChangedEventArgs>
        {
            public IEventInvokeQueue<TurningStateChangedEventArgs> EventInvokeQueue { get; set; }
            public EventHandler<TurningStateChangedEventArgs> EventHandler { get; set; }
            public override void onTurningStateChanged(TurningStateChangedEventProxy turningStateChangedEvent)
            {
                // The property is read once into a local, so the null check and the Enqueue call
                // see the same queue even if it is reassigned meanwhile; while it is null,
                // callbacks are dropped.
                IEventInvokeQueue<TurningStateChangedEventArgs> eventInvokeQueue = EventInvokeQueue;
                if (eventInvokeQueue == null)
                    return;

                eventInvokeQueue.Enqueue(new TurningStateChangedEventArgs(
                    TurningStateMap.Map.MapValueToKey(turningStateChangedEvent.getTurningState())));
            }
        }

        private readonly CachingSensor proxySensor;
        private readonly IBrasatecJoystickProxy joystickProxy;

        /// <summary>
        /// Connects native joystick with proxy joystick.
        /// </summary>
        private readonly ListenerBridgeContainer<TurningStateChangedEventArgs, TurningStateListener>
            turningStateChangedContainer;

        /// <summary>
        /// JoystickTurn currently used in the joystick.
        /// </summary>
        IJoystickTurnProxy joystickTurnProxy;
        
        public JoystickInterface(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;

            if (this.proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            joystickProxy = IBrasatecJoystickProxy.getBrasatecJoystick(interfaceProxy);
            // The container is handed the proxy's add and remove listener methods, so subscribing
            // to and unsubscribing from TurningStateChanged is routed through it to the native
            // joystick.
            turningStateChangedContainer = new ListenerBridgeContainer<TurningStateChangedEventArgs, TurningStateListener>(this.proxySensor, joystickProxy.addTurningStateChangedListener, joystickProxy.removeTurningStateChangedListener);
        }

        /// <inheritdoc />
        public override event EventHandler<TurningStateChangedEventArgs> TurningStateChanged
        {
            add { turningStateChangedContainer.Add(value); }
            remove { turningStateChangedContainer.Remove(value); }
        }

        /// <inheritdoc/>
        public override TurningState TurningState
        {
            get
            {
                // Read from the proxy on every access and mapped back to the public enum.
                return TurningStateMap.Map.MapValueToKey(joystickProxy.getTurningState());
            }
        }

        /// <inheritdoc />
        public override IEnumerable<JoystickTurnType> ListSupportedTurnTypes()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            JoystickTurnTypeVector jsTurnTypes = joystickProxy.listSupportedTurnTypes();
            // Select is lazy, so the mapping runs when the caller enumerates the result, after the
            // connection check above has already passed.
            return jsTurnTypes.Select(supportedTurnType => TurnTypeMap.Map.MapValueToKey(supportedTurnType));
        }

        /// <inheritdoc />
        public override IJoystickTurn CreateTurn(JoystickTurnType turnType)
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The native turn is created first from the mapped type, then wrapped in the class
            // matching turnType; the wrapper reads its maximum speed and current settings from
            // that native turn.
            IJoystickTurnProxy joystickTurnProxy = joystickProxy.createTurn(TurnTypeMap.Map.MapKeyToValue(turnType));
            if (turnType == JoystickTurnType.Variable)
            {
                return new VariableDirectionTurn(joystickTurnProxy);
            }
            if (turnType == JoystickTurnType.Preset)
            {
                return new PresetDirectionTurn(joystickTurnProxy);
            }

            // Reached only for a turn type that gets past the mapping but is neither Variable nor
            // Preset.
            throw new ArgumentOutOfRangeException("turnType");
        }

        /// <inheritdoc />
        public override void StartJoystick(IJoystickTurn turn)
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            
            if (turn == null)
            {
                throw new ArgumentNullException("turn");
            }
            
            // Only turns that expose their native proxy, such as those returned by CreateTurn, can
            // be started; any other IJoystickTurn implementation is rejected.
            var turnWithProxyInfo = turn as IProxyObjectHolder<IJoystickTurnProxy>;
            if (turnWithProxyInfo == null)
            {
                throw new ArgumentException("Unknown JoystickTurn subclass", "turn");
            }

            // The started turn's proxy is kept in this field until StopJoystick clears it.
            this.joystickTurnProxy = turnWithProxyInfo.ProxyObject;
            joystickProxy.startJoystick(this.joystickTurnProxy);
        }

        /// <inheritdoc />
        public override void StopJoystick()
        {
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            joystickProxy.stopJoystick();

            this.joystickTurnProxy = null;
        }
    }
}

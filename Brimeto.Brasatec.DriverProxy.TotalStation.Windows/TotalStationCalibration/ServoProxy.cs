using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Servo;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Servo;

namespace TotalStationCalibration
{
    /// <summary>
    /// Turning the instrument to a direction through the native driver; turn-to state changes are
    /// raised on the sensor's event queue. The bridge has no adapters for turn-to features, so a
    /// turn always uses the instrument's default movement.
    /// </summary>
    internal class ServoProxy : BrasatecServoBase
    {
        private class TurnToParameterTypeMapping : MappingTable<TurnToParameterTypeMapping, TurnToParameterType, TurnToParameterTypeProxy>
        {
            protected override void Fill()
            {
                Add(TurnToParameterType.Angle, TurnToParameterTypeProxy.TTPT_Angle);
                Add(TurnToParameterType.HorizontalAngle, TurnToParameterTypeProxy.TTPT_HorizontalAngle);
                Add(TurnToParameterType.VerticalAngle, TurnToParameterTypeProxy.TTPT_VerticalAngle);
            }
        }

        private class TurnToFeatureTypeMapping : MappingTable<TurnToFeatureTypeMapping, TurnToFeatureType, TurnToFeatureTypeProxy>
        {
            protected override void Fill()
            {
                Add(TurnToFeatureType.Speed, TurnToFeatureTypeProxy.TTFT_Speed);
                Add(TurnToFeatureType.DualSpeed, TurnToFeatureTypeProxy.TTFT_DualSpeed);
                Add(TurnToFeatureType.ServoFocus, TurnToFeatureTypeProxy.TTFT_ServoFocus);
            }
        }

        private class TurnToStateMapping : MappingTable<TurnToStateMapping, TurnToState, TurnToStateProxy>
        {
            protected override void Fill()
            {
                Add(TurnToState.Turning, TurnToStateProxy.TTS_Turning);
                Add(TurnToState.AtRest, TurnToStateProxy.TTS_NotTurning);
            }
        }

        private readonly ProxySensor sensor;
        private readonly IBrasatecServoProxy servoProxy;
        private readonly ListenerBridgeContainer<TurnToStateChangedEventArgs, TurnToStateListener> stateChangedListeners;

        public ServoProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            servoProxy = IBrasatecServoProxy.getBrasatecServo(interfaceProxy);
            stateChangedListeners = new ListenerBridgeContainer<TurnToStateChangedEventArgs, TurnToStateListener>(sensor,
                value => servoProxy.addTurnToStateChangedListener(value),
                value => servoProxy.removeTurnToStateChangedListener(value));
        }

        public override event EventHandler<TurnToStateChangedEventArgs> TurnToStateChanged
        {
            add { stateChangedListeners.Add(value); }
            remove { stateChangedListeners.Remove(value); }
        }

        public override TurnToState TurnToState
        {
            get
            {
                CheckConnected();
                return TurnToStateMapping.Map.MapValueToKey(servoProxy.getTurnToState());
            }
        }

        public override IEnumerable<TurnToParameterType> ListSupportedTurnToParameterTypes()
        {
            CheckConnected();
            return servoProxy.listSupportedTurnToParameterTypes().Where(TurnToParameterTypeMapping.Map.HasKeyForValue).Select(TurnToParameterTypeMapping.Map.MapValueToKey).ToList();
        }

        public override IEnumerable<TurnToFeatureType> ListSupportedTurnToFeatureTypes(TurnToParameterType turnToParameterType)
        {
            CheckConnected();
            return servoProxy.listSupportedTurnToFeatureTypes(TurnToParameterTypeMapping.Map.MapKeyToValue(turnToParameterType))
                .Where(TurnToFeatureTypeMapping.Map.HasKeyForValue).Select(TurnToFeatureTypeMapping.Map.MapValueToKey).ToList();
        }

        public override ITurnToParameter CreateTurnToParameter(TurnToParameterType turnToParameterType)
        {
            CheckConnected();
            ITurnToParameterProxy proxy = servoProxy.createTurnToParameter(TurnToParameterTypeMapping.Map.MapKeyToValue(turnToParameterType));
            switch (turnToParameterType)
            {
                case TurnToParameterType.Angle:
                    return new TurnToAngleParameterAdapter(proxy);
                case TurnToParameterType.HorizontalAngle:
                    return new TurnToHorizontalAngleParameterAdapter(proxy);
                case TurnToParameterType.VerticalAngle:
                    return new TurnToParameterAdapter(proxy);
                default:
                    throw new ArgumentOutOfRangeException("turnToParameterType");
            }
        }

        public override ITurnToFeature CreateTurnToFeature(TurnToFeatureType turnToFeatureType)
        {
            throw new OperationNotSupportedException("Turn-to features are not supported by this driver.");
        }

        public override void TurnTo(ITurnToParameter parameter)
        {
            var parameterHolder = parameter as IProxyObjectHolder<ITurnToParameterProxy>;
            if (parameterHolder == null)
            {
                throw new ArgumentException("Unknown TurnToParameter subclass", "parameter");
            }

            CheckConnected();
            servoProxy.turnTo(parameterHolder.ProxyObject, new TurnToFeatureVector());
        }

        public override void TurnTo(TurnToSettings turnToSettings)
        {
            if (turnToSettings == null)
            {
                throw new ArgumentNullException("turnToSettings");
            }

            TurnTo(turnToSettings.Parameter);
        }

        public override void CancelTurnTo()
        {
            CheckConnected();
            servoProxy.cancelTurnTo();
        }

        private void CheckConnected()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
        }

        private class TurnToStateListener : ITurnToStateChangedListenerProxy, IListenerBridge<TurnToStateChangedEventArgs>
        {
            public IEventInvokeQueue<TurnToStateChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<TurnToStateChangedEventArgs> EventHandler { get; set; }

            public override void turnToStateChanged(TurnToStateChangedEventProxy turnToStateChangedEvent)
            {
                IEventInvokeQueue<TurnToStateChangedEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new TurnToStateChangedEventArgs(TurnToStateMapping.Map.MapValueToKey(turnToStateChangedEvent.getTurnToState())));
            }
        }
    }
}

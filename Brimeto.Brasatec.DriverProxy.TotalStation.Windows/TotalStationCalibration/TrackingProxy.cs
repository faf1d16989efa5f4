using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    /// <summary>
    /// Target tracking through the native driver: starts and stops tracking and raises the
    /// driver's state changes and tracked observations on the sensor's event queue.
    /// </summary>
    internal class TrackingProxy : BrasatecTrackingBase
    {
        internal class TrackingModeMapping : MappingTable<TrackingModeMapping, TrackingMode, TrackingModeProxy>
        {
            protected override void Fill()
            {
                Add(TrackingMode.Default, TrackingModeProxy.TM_Normal);
                Add(TrackingMode.Fast, TrackingModeProxy.TM_TenHz);
                Add(TrackingMode.Aggressive, TrackingModeProxy.TM_TwentyHz);
            }
        }

        private class TrackingStateMapping : MappingTable<TrackingStateMapping, TrackingState, TrackingStateProxy>
        {
            protected override void Fill()
            {
                Add(TrackingState.NotTracking, TrackingStateProxy.OTS_NotTracking);
                Add(TrackingState.Starting, TrackingStateProxy.OTS_Starting);
                Add(TrackingState.Tracking, TrackingStateProxy.OTS_Tracking);
                Add(TrackingState.Stopping, TrackingStateProxy.OTS_Stopping);
            }
        }

        private readonly ProxySensor sensor;
        private readonly IBrasatecTrackingProxy trackingProxy;
        private readonly ListenerBridgeContainer<TrackingStateChangedEventArgs, TrackingStateListener> stateChangedListeners;
        private readonly ListenerBridgeContainer<TrackingObservationsEventArgs, TrackingObservationsListener> observationsListeners;

        public TrackingProxy(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            trackingProxy = IBrasatecTrackingProxy.getBrasatecTracking(interfaceProxy);
            stateChangedListeners = new ListenerBridgeContainer<TrackingStateChangedEventArgs, TrackingStateListener>(sensor,
                value => trackingProxy.addTrackingStateChangedListener(value),
                value => trackingProxy.removeTrackingStateChangedListener(value));
            observationsListeners = new ListenerBridgeContainer<TrackingObservationsEventArgs, TrackingObservationsListener>(sensor,
                value => trackingProxy.addTrackingObservationsListener(value),
                value => trackingProxy.removeTrackingObservationsListener(value));
        }

        public override event EventHandler<TrackingStateChangedEventArgs> TrackingStateChanged
        {
            add { stateChangedListeners.Add(value); }
            remove { stateChangedListeners.Remove(value); }
        }

        public override event EventHandler<TrackingObservationsEventArgs> NewTrackingObservations
        {
            add { observationsListeners.Add(value); }
            remove { observationsListeners.Remove(value); }
        }

        public override TrackingState TrackingState
        {
            get
            {
                CheckConnected();
                return TrackingStateMapping.Map.MapValueToKey(trackingProxy.getTrackingState());
            }
        }

        public override IEnumerable<TrackingMode> ListSupportedTrackingModes()
        {
            CheckConnected();
            return trackingProxy.listSupportedTrackingModes().Where(TrackingModeMapping.Map.HasKeyForValue).Select(TrackingModeMapping.Map.MapValueToKey).ToList();
        }

        public override bool IsTargetSupported(ITarget target)
        {
            return ListSupportedTrackingModes().Any(mode => IsTargetSupported(target, mode));
        }

        public override bool IsTargetSupported(ITarget target, TrackingMode speed)
        {
            var targetHolder = target as IProxyObjectHolder<ITargetProxy>;
            if (targetHolder == null)
            {
                throw new ArgumentException("Unknown Target subclass", "target");
            }

            CheckConnected();
            return trackingProxy.isTargetSupported(targetHolder.ProxyObject, TrackingModeMapping.Map.MapKeyToValue(speed));
        }

        public override void StartTracking()
        {
            StartTracking(TrackingMode.Default);
        }

        public override void StartTracking(TrackingMode speed)
        {
            CheckConnected();
            trackingProxy.startTracking(TrackingModeMapping.Map.MapKeyToValue(speed));
        }

        public override void StopTracking()
        {
            CheckConnected();
            trackingProxy.stopTracking();
        }

        private void CheckConnected()
        {
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
        }

        private class TrackingStateListener : ITrackingStateChangedListenerProxy, IListenerBridge<TrackingStateChangedEventArgs>
        {
            public IEventInvokeQueue<TrackingStateChangedEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<TrackingStateChangedEventArgs> EventHandler { get; set; }

            public override void trackingStateChanged(TrackingStateChangedEventProxy arg0)
            {
                IEventInvokeQueue<TrackingStateChangedEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new TrackingStateChangedEventArgs(TrackingStateMapping.Map.MapValueToKey(arg0.getTrackingState())));
            }
        }

        private class TrackingObservationsListener : ITrackingObservationsListenerProxy, IListenerBridge<TrackingObservationsEventArgs>
        {
            public IEventInvokeQueue<TrackingObservationsEventArgs> EventInvokeQueue { get; set; }

            public EventHandler<TrackingObservationsEventArgs> EventHandler { get; set; }

            public override void observationTracked(TrackingObservationsEventProxy arg0)
            {
                IEventInvokeQueue<TrackingObservationsEventArgs> queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }

                queue.Enqueue(new TrackingObservationsEventArgs(TotalStationMeasurement.ToObservationContainer(arg0.getObservation()), null));
            }
        }
    }
}

/*
 * Provides the instrument's idle angles, both as a single read and as a stream of change events,
 * on top of a native idle-angles proxy. The constructor requires a connected sensor, fetches the
 * proxy and builds a listener container wired to the proxy's add and remove listener methods, and
 * event subscriptions made here go through that container. Starting and stopping the stream move
 * the base class's streaming state through Starting/Started or Stopping/Stopped under syncRoot.
 * The nested listener converts incoming native notifications into IdleAnglesEventArgs and queues
 * them for delivery.
 */
using System;
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace TotalStationCalibration
{
    internal class IdleAnglesSource : BrasatecIdleAnglesBase
    {
        private readonly CachingSensor sensor;
        /// <summary>
        /// Bridges .NET event subscribers to native listeners. It is built in the constructor after
        /// idleAnglesProxy exists, because it needs that proxy's add and remove methods.
        /// </summary>
        private readonly ListenerBridgeContainer<IdleAnglesEventArgs, IdleAnglesListener> listeners;
        private readonly IBrasatecIdleAnglesProxy idleAnglesProxy;
        private readonly object syncRoot = new object();

        public IdleAnglesSource(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            idleAnglesProxy = IBrasatecIdleAnglesProxy.getBrasatecIdleAngles(interfaceProxy);
            this.listeners = new ListenerBridgeContainer<IdleAnglesEventArgs, IdleAnglesListener>(proxySensor,
                idleAnglesProxy.addIdleAnglesChangedListener,
                idleAnglesProxy.removeIdleAnglesChangedListener);
        }

        public override event EventHandler<IdleAnglesEventArgs> IdleAnglesChanged
        {
            add => listeners.Add(value);

            remove => listeners.Remove(value);
        }

        public override SphericalAngles GetIdleAngles()
        {
            var connectionState = sensor.ConnectionState;
            if (connectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            // The native angle pair is copied into a new SphericalAngles value, horizontal first
            // and then vertical.
            var sphericalAnglesProxy = idleAnglesProxy.getIdleAngles();
            return new SphericalAngles(sphericalAnglesProxy.getHorizontalAngle(),
                sphericalAnglesProxy.getVerticalAngle());
        }

        public override void StartStreamingIdleAngles()
        {
            lock (syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // The state is set to Starting before the native call. Success moves it to
                // Started, while any exception resets it to Stopped and is rethrown, so a failed
                // start leaves the stream reported as stopped.
                base.CurrentStreamingState = StreamingState.Starting;
                try
                {
                    this.idleAnglesProxy.startStreamingIdleAngles();
                    base.CurrentStreamingState = StreamingState.Started;
                }
                catch (Exception)
                {
                    base.CurrentStreamingState = StreamingState.Stopped;
                    throw;
                }
            }
        }

        public override void StopStreamingIdleAngles()
        {
            lock (syncRoot)
            {
                if (this.sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Mirror of the start path. A failed stop restores Started and rethrows, so the
                // state does not claim the stream stopped when the stop did not complete.
                base.CurrentStreamingState = StreamingState.Stopping;
                try
                {
                    idleAnglesProxy.stopStreamingIdleAngles();
                    base.CurrentStreamingState = StreamingState.Stopped;
                }
                catch (Exception)
                {
                    base.CurrentStreamingState = StreamingState.Started;
                    throw;
                }
            }
        }

        /// <summary>
        /// Native callback that turns idle-angle notifications into .NET event arguments. Its queue
        /// and handler are supplied through the IListenerBridge properties.
        /// </summary>
        private class IdleAnglesListener : IIdleAnglesChangedListenerProxy, IListenerBridge<IdleAnglesEventArgs>
        {
            private IEventInvokeQueue<IdleAnglesEventArgs> eventInvokeQueue;
            private EventHandler<IdleAnglesEventArgs> eventHandler;

            public IEventInvokeQueue<IdleAnglesEventArgs> EventInvokeQueue
            {
                get { return eventInvokeQueue; }

                set => eventInvokeQueue = value;
            }

            public EventHandler<IdleAnglesEventArgs> EventHandler
            {
                get { return eventHandler; }

                set => eventHandler = value;
            }

            public override void onIdleAnglesChanged(IdleAnglesChangedEventProxy idleAnglesChangedEvent)
            {
                var angles = idleAnglesChangedEvent.getAngles();
                // The queue is read once into a local, so the null check and Enqueue use the same
                // reference even if the property is reset meanwhile. With no queue set, the
                // notification is dropped.
                var eventProxy = EventInvokeQueue;

                if (eventProxy != null)
                {
                    eventProxy.Enqueue(new IdleAnglesEventArgs(
                        new SphericalAngles(angles.getHorizontalAngle(), angles.getVerticalAngle())));
                }
            }
        }
    }
}

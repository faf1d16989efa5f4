/*
 * Streams idle observation data from the instrument as IdleDataChanged events, forwarding to a
 * native idle-data proxy. Construction requires a connected sensor, then obtains the proxy and a
 * listener container bound to its add and remove listener methods, which carries every event
 * subscription. Starting and stopping run under syncRoot and update the base streaming state
 * around the native call, rolling it back if that call throws. The nested listener converts each
 * native observation container and queues it as IdleDataChangedEventArgs.
 */
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace TotalStationCalibration
{
    internal class IdleDataSource : BrasatecIdleDataBase
    {
        private readonly CachingSensor sensor;
        private readonly ListenerBridgeContainer<IdleDataChangedEventArgs, IdleDataListener> listeners;
        private readonly IBrasatecIdleDataProxy idleDataProxy;
        private readonly object syncRoot = new object();

        public IdleDataSource(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            sensor = proxySensor;
            if (sensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            idleDataProxy = IBrasatecIdleDataProxy.getBrasatecIdleData(interfaceProxy);
            // This must follow the proxy lookup, since the container is handed the proxy's
            // listener add and remove methods.
            this.listeners = new ListenerBridgeContainer<IdleDataChangedEventArgs, IdleDataListener>(proxySensor,
                idleDataProxy.addIdleDataChangedListener,
                idleDataProxy.removeIdleDataChangedListener);
        }

        public override event EventHandler<IdleDataChangedEventArgs> IdleDataChanged
        {
            add => listeners.Add(value);

            remove => listeners.Remove(value);
        }

        public override void StartStreamingIdleData()
        {
            lock (syncRoot)
            {
                if (sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // Example: if startStreamingIdleData throws, the state goes from Starting to
                // Stopped and the exception reaches the caller. On success it ends at Started.
                CurrentStreamingState = StreamingState.Starting;
                try
                {
                    idleDataProxy.startStreamingIdleData();
                    CurrentStreamingState = StreamingState.Started;
                }
                catch (Exception)
                {
                    CurrentStreamingState = StreamingState.Stopped;
                    throw;
                }
            }
        }

        public override void StopStreamingIdleData()
        {
            lock (syncRoot)
            {
                if (sensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }

                // If the native stop throws, the state returns to Started before the exception
                // propagates, since the stop did not complete.
                CurrentStreamingState = StreamingState.Stopping;
                try
                {
                    idleDataProxy.stopStreamingIdleData();
                    CurrentStreamingState = StreamingState.Stopped;
                }
                catch (Exception)
                {
                    CurrentStreamingState = StreamingState.Started;
                    throw;
                }
            }
        }

        private class IdleDataListener : IIdleDataChangedListenerProxy, IListenerBridge<IdleDataChangedEventArgs>
        {
            private IEventInvokeQueue<IdleDataChangedEventArgs> eventInvokeQueue;
            private EventHandler<IdleDataChangedEventArgs> eventHandler;

            public IEventInvokeQueue<IdleDataChangedEventArgs> EventInvokeQueue
            {
                get { return eventInvokeQueue; }

                set => eventInvokeQueue = value;
            }

            public EventHandler<IdleDataChangedEventArgs> EventHandler
            {
                get { return this.eventHandler; }

                set => eventHandler = value;
            }

            public override void onIdleDataChanged(IdleDataChangedEventProxy idleDataChangedEvent)
            {
                // Conversion happens before the queue check. It runs on every notification even
                // when no queue is set, and the result is then discarded.
                var observationContainer =
                    TotalStationMeasurement.ToObservationContainer(idleDataChangedEvent.getObservationContainer());
                // Reading the property once into a local keeps the null check and Enqueue on the
                // same queue reference.
                var eventProxy = EventInvokeQueue;

                if (eventProxy != null)
                {
                    eventProxy.Enqueue(new IdleDataChangedEventArgs(observationContainer));
                }
            }
        }
    }
}

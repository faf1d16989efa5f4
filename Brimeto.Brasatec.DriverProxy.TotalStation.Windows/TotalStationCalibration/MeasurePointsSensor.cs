/*
 * Adapts a point-measurement proxy to the BrasatecMeasurePointsBase contract. The constructor
 * requires a connected CachingSensor, gets the measure-points proxy from the interface proxy, and
 * builds two listener bridge containers that attach and detach proxy listeners through that
 * proxy's add and remove methods. The public events send subscribers into those containers, and
 * the proxy listeners put converted event arguments on an invoke queue. Each operation method
 * first checks that the sensor is still connected, then converts enums or parameter objects
 * between their public and proxy forms and forwards the call.
 */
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
using MeasurementParameterType = Brimeto.Brasatec.Interfaces.TotalStation.Observations.MeasurementParameterType;

namespace TotalStationCalibration
{
    internal class MeasurePointsSensor : BrasatecMeasurePointsBase
    {
        /// <summary>
        /// Its connection state is checked before every operation, and it is also passed to both
        /// bridge containers.
        /// </summary>
        private readonly CachingSensor _proxySensor;
        private readonly IBrasatecMeasurePointsProxy _brasatecMeasurePointsProxy;

        private readonly ListenerBridgeContainer<MeasurementStateChangedEventArgs, StateChangedListener> m_measurementStateChangedBridgeContainer;
        private readonly ListenerBridgeContainer<MeasureDataEventArgs, DataListener> m_dataBridgeContainer;

        /// <summary>
        /// Converts between the public and proxy parameter type enums; this table holds a single
        /// pair, PointList.
        /// </summary>
        private class ParameterTypeMap : MappingTable<ParameterTypeMap, MeasurementParameterType, MeasurementParameterTypeProxy>
        {
            protected override void Fill()
            {
                Add(MeasurementParameterType.PointList, MeasurementParameterTypeProxy.MPT_PointList);
            }
        }

        /// <summary>
        /// Maps the three measurement states. Proxy callbacks look it up in reverse, from proxy
        /// value to public state, so MS_Cancelling becomes CancelRequested.
        /// </summary>
        private class MeasurementStateMap : MappingTable<MeasurementStateMap, MeasurementState, MeasurementStateProxy>
        {
            protected override void Fill()
            {
                Add(MeasurementState.Measuring, MeasurementStateProxy.MS_Measuring);
                Add(MeasurementState.CancelRequested, MeasurementStateProxy.MS_Cancelling);
                Add(MeasurementState.Idle, MeasurementStateProxy.MS_NotMeasuring);
            }
        }

        /// <summary>
        /// Proxy callback object whose EventInvokeQueue and EventHandler are set from outside; its
        /// callback only enqueues and never calls EventHandler itself.
        /// </summary>
        private class StateChangedListener : IMeasurementStateChangedListenerProxy, IListenerBridge<MeasurementStateChangedEventArgs>
        {
            public IEventInvokeQueue<MeasurementStateChangedEventArgs> EventInvokeQueue { get; set; }
            public EventHandler<MeasurementStateChangedEventArgs> EventHandler { get; set; }

            public override void measurementStateChanged(MeasurementStateChangedEventProxy arg0)
            {
                // Copying the property to a local means a null assigned after the check is never
                // dereferenced; with no queue set, the event is dropped.
                var invokeQueue = EventInvokeQueue;
                if(invokeQueue == null)
                    return;

                invokeQueue.Enqueue(new MeasurementStateChangedEventArgs(MeasurementStateMap.Map.MapValueToKey(arg0.getMeasurementState())));
            }
        }

        private class DataListener : IDataListenerProxy, IListenerBridge<MeasureDataEventArgs>
        {
            public IEventInvokeQueue<MeasureDataEventArgs> EventInvokeQueue { get; set; }
            public EventHandler<MeasureDataEventArgs> EventHandler { get; set; }

            /// <summary>
            /// Same pattern as the state listener: with no queue the update is dropped.
            /// </summary>
            public override void onDataUpdate(DataUpdateProxy arg0)
            {
                var invokeQueue = EventInvokeQueue;
                if(invokeQueue == null)
                    return;

                // The proxy observation container is converted to the public form before it is
                // queued, so subscribers never receive proxy types.
                invokeQueue.Enqueue(new MeasureDataEventArgs(TotalStationMeasurement.ToObservationContainer(arg0.getObservationContainer())));
            }
        }

        public MeasurePointsSensor(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            _proxySensor = proxySensor;
            // Checked before the measure-points proxy is requested, so no proxy or bridge
            // containers are created for a disconnected sensor.
            if(_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            _brasatecMeasurePointsProxy = IBrasatecMeasurePointsProxy.getBrasatecMeasurePoints(interfaceProxy);

            // The add and remove proxy methods are passed as delegates, so the container can
            // attach or detach its listener on the proxy as handlers are added or removed.
            m_measurementStateChangedBridgeContainer = new ListenerBridgeContainer<MeasurementStateChangedEventArgs, StateChangedListener>(
                proxySensor, _brasatecMeasurePointsProxy.addMeasurementStateChangedListener, _brasatecMeasurePointsProxy.removeMeasurementStateChangedListener);
            m_dataBridgeContainer = new ListenerBridgeContainer<MeasureDataEventArgs, DataListener>(
                proxySensor, _brasatecMeasurePointsProxy.addDataListener, _brasatecMeasurePointsProxy.removeDataListener);

        }

        override public event EventHandler<MeasurementStateChangedEventArgs> MeasurementStateChanged
        {
            // Subscriptions go to the bridge container rather than a local delegate field.
            add { m_measurementStateChangedBridgeContainer.Add(value); }
            remove { m_measurementStateChangedBridgeContainer.Remove(value); }
        }

        override public event EventHandler<MeasureDataEventArgs> Data
        {
            add { m_dataBridgeContainer.Add(value); }
            remove { m_dataBridgeContainer.Remove(value); }
        }

        override public IEnumerable<MeasurementParameterType> ListSupportedMeasurementParameterTypes()
        {
            if(_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            var mpt = _brasatecMeasurePointsProxy.listSupportedMeasurementParameterTypes();
            // The Select is lazy: each proxy value is mapped back to the public enum only when the
            // caller enumerates the result.
            return mpt.Select(proxy => ParameterTypeMap.Map.MapValueToKey(proxy));
        }

        override public IMeasurementParameter CreateMeasurementParameter(MeasurementParameterType measurementParameterType)
        {
            if(_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            // The proxy parameter is created from the mapped type and then wrapped in the bridge
            // that matches the requested public type.
            var mpProxy = _brasatecMeasurePointsProxy.createMeasurementParameter(ParameterTypeMap.Map.MapKeyToValue(measurementParameterType));

            switch(measurementParameterType)
            {
                case MeasurementParameterType.Precision:
                    return new MeasurementPrecisionBridge(mpProxy);
                case MeasurementParameterType.Speed:
                    return new MeasurementSpeedBridge(mpProxy);
                case MeasurementParameterType.PointList:
                    return new MeasurementPointListBridge(mpProxy);
                case MeasurementParameterType.EdmTimeout:
                    return new MeasurementEdmTimeoutBridge(mpProxy);

                default:
                    // Reached for any type outside the four handled cases.
                    throw new ArgumentOutOfRangeException("measurementParameterType");
            }
        }

        override public void Measure(IEnumerable<IMeasurementParameter> parameters)
        {
            if(_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            var proxyVector = new MeasurementParameterVector();
            foreach(var param in parameters)
            {
                // Only parameters that expose their proxy object can be forwarded. Any other
                // IMeasurementParameter implementation throws here, and the parameters before it
                // have only been collected, not sent.
                var proxyHolder = param as IProxyObjectHolder<IMeasurementParameterProxy>;
                if(proxyHolder == null)
                    throw new ArgumentException("Unknown Measurement parameter subclass", "measurementSettings");
                proxyVector.Add(proxyHolder.ProxyObject);
            }

            // The whole vector goes to the proxy in one call; an empty sequence sends an empty
            // vector.
            _brasatecMeasurePointsProxy.measure(proxyVector);
        }

        override public void CancelMeasure()
        {
            if(_proxySensor.ConnectionState != ConnectionState.Connected)
                throw new NotConnectedException();

            // Forwards the cancel request after the same connection check as the other operations.
            _brasatecMeasurePointsProxy.cancelMeasure();
        }
    }
}

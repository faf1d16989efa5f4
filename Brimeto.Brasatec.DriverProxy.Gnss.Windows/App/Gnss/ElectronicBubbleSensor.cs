using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;

namespace App.Gnss
{
    /// <summary>
    /// Electronic bubble backed by the wrapped native proxy.
    /// </summary>
    internal class ElectronicBubbleSensor : BrasatecElectronicBubbleBase
    {
        /// <summary>
        /// The proxy.
        /// </summary>
        private readonly ProxyGnssSensor myProxySensor;

        /// <summary>
        /// The wrapped brasatec electronic bubble proxy.
        /// </summary>
        private readonly IBrasatecElectronicBubbleProxy myBrasatecElectronicBubbleProxy;

        /// <summary>
        /// Tilt values listener bridge.
        /// </summary>
        private ListenerBridgeContainer<TiltValuesChangedEventArgs, TiltValuesListener> myTiltValuesListenerBridge;

        /// <summary>
        /// ElectronicBubble state listener bridge.
        /// </summary>
        private ListenerBridgeContainer<ElectronicBubbleStateChangedEventArgs, ElectronicBubbleStateListener>
            myElectronicBubbleStateListenerBridge;

        /// <summary>
        /// Initializes a new instance of the <see cref="ElectronicBubbleSensor"/> class.
        /// </summary>
        /// <param name="proxySensor">
        /// The proxy sensor.
        /// </param>
        /// <param name="interfaceProxy">
        /// Wrapped proxy.
        /// </param>
        public ElectronicBubbleSensor(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
            : base(MappingTable<MotionSensorStateMap, MotionSensorState, MotionSensorStateProxy>.Map.MapValueToKey(IBrasatecElectronicBubbleProxy.getBrasatecElectronicBubble(interfaceProxy).getElectronicBubbleState()))
        {
            // assign instance
            this.myProxySensor = proxySensor;

            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                // The base constructor has already queried the native bubble state before this
                // check runs, so the proxy is called once even when the sensor turns out to be
                // disconnected.
                throw new NotConnectedException();
            }

            // The bubble proxy is fetched a second time here because the base initializer cannot
            // hand over the instance it used.
            this.myBrasatecElectronicBubbleProxy = IBrasatecElectronicBubbleProxy.getBrasatecElectronicBubble(interfaceProxy);

            // Listener bridges register the native listener through the add and remove delegates
            // of this proxy; subscriptions made through the events below go through these bridges.
            myTiltValuesListenerBridge =
                new ListenerBridgeContainer<TiltValuesChangedEventArgs, TiltValuesListener>(
                    myProxySensor,
                    myBrasatecElectronicBubbleProxy.addTiltValuesListener,
                    myBrasatecElectronicBubbleProxy.removeTiltValuesListener);

            myElectronicBubbleStateListenerBridge =
                new ListenerBridgeContainer<ElectronicBubbleStateChangedEventArgs, ElectronicBubbleStateListener>(
                    myProxySensor,
                    myBrasatecElectronicBubbleProxy.addElectronicBubbleStateListener,
                    myBrasatecElectronicBubbleProxy.removeElectronicBubbleStateListener);
        }

        #region IBrasatecElectronicBubble Members

        ///<summary>
        /// Gets the <see cref="TiltValues"/>.
        ///</summary>
        ///<returns>
        /// The tilt values.
        ///</returns>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override TiltValues GetTiltValues()
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // X and Y are copied into a new managed TiltValues so the caller never keeps a
            // reference to the proxy object.
            TiltValuesProxy tiltValues = myBrasatecElectronicBubbleProxy.getTiltValues();

            return new TiltValues
                       {
                           X = tiltValues.getX(), 
                           Y = tiltValues.getY()
                       };
        }

        /// <summary>
        /// Starts the streaming of the <see cref="TiltValues"/>.
        /// </summary>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override void StartStreamingTiltValues()
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // StartPending is set before the native call so observers see the transition. If the
            // call throws, the state falls back to Ready and the exception is rethrown; Streaming
            // is set only after the native call returns normally.
            StreamingState = StreamingState.StartPending;

            try
            {
                myBrasatecElectronicBubbleProxy.startStreamingTiltValues();
            }
            catch (Exception)
            {
                StreamingState = StreamingState.Ready;
                throw;
            }

            StreamingState = StreamingState.Streaming;
        }

        /// <summary>
        /// Starts the streaming of the <see cref="TiltValues"/>.
        /// </summary>
        /// <param name="tiltRate">
        /// Defines the streaming rate.
        /// </param>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override void StartStreamingTiltValues(PositionRate tiltRate)
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // Same state handling as the parameterless overload. The rate is mapped to the proxy
            // enum before the native call, so an unmapped rate fails while the state is still
            // StartPending and is then reset to Ready by the catch.
            StreamingState = StreamingState.StartPending;

            try
            {
                myBrasatecElectronicBubbleProxy.startStreamingTiltValues(
                    MappingTable<PositionRateMap, PositionRate, PositionRateProxy>.Map.MapKeyToValue(tiltRate));
            }
            catch (Exception)
            {
                StreamingState = StreamingState.Ready;
                throw;
            }

            StreamingState = StreamingState.Streaming;
        }

        /// <summary>
        /// Event for electronic bubble state changes.
        /// </summary>
        public override event EventHandler<ElectronicBubbleStateChangedEventArgs> ElectronicBubbleStateChanged
        {
            add
            {
                // Event subscriptions do not check the connection state; the bridge decides when
                // the native listener is attached.
                myElectronicBubbleStateListenerBridge.Add(value);
            }

            remove
            {
                myElectronicBubbleStateListenerBridge.Remove(value);
            }
        }

        /// <summary>
        /// event for continuous tilt values.
        /// </summary>
        public override event EventHandler<TiltValuesChangedEventArgs> TiltValuesChanged
        {
            add
            {
                myTiltValuesListenerBridge.Add(value);
            }

            remove
            {
                myTiltValuesListenerBridge.Remove(value);
            }
        }

        ///<summary>
        /// Get the current <see cref="MotionSensorState"/>.
        ///</summary>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override MotionSensorState ElectronicBubbleState
        {
            get
            {
                // check connection state
                if (myProxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new Brimeto.Brasatec.NotConnectedException();
                }

                // Each read queries the native proxy and maps the result; nothing is cached, so a
                // read while disconnected throws rather than returning the last known state.
                return
                    MappingTable<MotionSensorStateMap, MotionSensorState, MotionSensorStateProxy>.Map.MapValueToKey(
                        myBrasatecElectronicBubbleProxy.getElectronicBubbleState());
            }
        }

        /// <summary>
        /// Stops the streaming of the <see cref="TiltValues"/>.
        /// </summary>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override void StopStreamingTiltValues()
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // StopPending is set before the native call. On failure the state goes back to
            // Streaming, assuming the stream is still running, and the exception is rethrown;
            // Ready is set only after a successful stop.
            StreamingState = StreamingState.StopPending;

            try
            {
                myBrasatecElectronicBubbleProxy.stopStreamingTiltValues();
            }
            catch (Exception)
            {
                StreamingState = StreamingState.Streaming;
                throw;
            }

            StreamingState = StreamingState.Ready;
        }

        ///<summary>
        /// Gets the calibration age information, used by the long calibration age warning, see <see cref="CalibrationAgeInformation"/>.
        ///</summary>
        ///<returns>
        /// The calibration age information.
        ///</returns>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override CalibrationAgeInformation GetCalibrationAgeInformation()
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // get value from proxy instance.
            CalibrationAgeInformationProxy calibrationAge =
                myBrasatecElectronicBubbleProxy.getCalibrationAgeInformation();

            // convert last calibration unix time since 1.1.1970 to a date time structure.
            DateTime lastCalibration =
                new DateTime(1970, 1, 1).AddSeconds(calibrationAge.getLastCalibration());

            // The last calibration value is seconds since the Unix epoch, added to a DateTime with
            // Kind Unspecified; for example 86400 gives 2 January 1970 00:00. The age limit is
            // passed through unchanged.
            return new CalibrationAgeInformation(lastCalibration, calibrationAge.getCalibrationAgeLimit());
        }

        /// <summary>
        /// Sets the calibration age limit, used by the long calibration age warning, see <see cref="CalibrationAgeInformation"/>.
        /// </summary>
        /// <param name="calibrationAgeLimit"> time Interval in Seconds.</param>
        /// <exception cref="Brimeto.Brasatec.NotConnectedException"> Thrown when the sensor is not connected.</exception>
        public override void SetCalibrationAgeLimit(int calibrationAgeLimit)
        {
            // check connection state
            if (myProxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new Brimeto.Brasatec.NotConnectedException();
            }

            // The limit is a time interval in seconds and is passed to the proxy without any range
            // check here.
            myBrasatecElectronicBubbleProxy.setCalibrationAgeLimit(calibrationAgeLimit);
        }

        #endregion

        /// <summary>
        /// Forwards tilt value updates to the event invoke queue.
        /// </summary>
        private class TiltValuesListener : ITiltValuesListenerProxy, IListenerBridge<TiltValuesChangedEventArgs>
        {
            /// <summary>
            /// Gets or sets the event invoke queue.
            /// </summary>
            public IEventInvokeQueue<TiltValuesChangedEventArgs> EventInvokeQueue { get; set; }

            /// <summary>
            /// The event handler.
            /// </summary>
            public EventHandler<TiltValuesChangedEventArgs> EventHandler { get; set; }

            /// <summary>
            /// Called when the system has new tilt values available.
            /// This is executed in the interface connection thread.
            /// </summary>
            /// <param name="tiltValueUpdate">
            /// Provides current tilt values.
            /// </param>
            public override void onTiltValuesUpdate(TiltValuesUpdateProxy tiltValueUpdate)
            {
                // Tilt values are copied out of the proxy update into a managed TiltValues, so
                // handlers running later on the queue do not touch the native object.
                TiltValuesProxy tiltValues = tiltValueUpdate.getTiltValues();

                var invokeQueue = EventInvokeQueue;
                if (invokeQueue == null)
                {
                    return;
                }

                // The native callback runs on the interface connection thread; events reach
                // subscribers through the invoke queue, not by calling the handler here. Reading
                // EventInvokeQueue into a local once means a concurrent clear between the null
                // check and Enqueue cannot cause a null dereference.
                invokeQueue.Enqueue(
                    new TiltValuesChangedEventArgs(
                    new TiltValues
                    {
                        X = tiltValues.getX(),
                        Y = tiltValues.getY()
                    }));
            }
        }
    
        /// <summary>
        /// Forwards electronic bubble state updates to the event invoke queue.
        /// </summary>
        private class ElectronicBubbleStateListener : IElectronicBubbleStateListenerProxy, IListenerBridge<ElectronicBubbleStateChangedEventArgs>
        {
            /// <summary>
            /// Gets or sets the event invoke queue.
            /// </summary>
            public IEventInvokeQueue<ElectronicBubbleStateChangedEventArgs> EventInvokeQueue { get; set; }

            /// <summary>
            /// The event handler.
            /// </summary>
            public EventHandler<ElectronicBubbleStateChangedEventArgs> EventHandler { get; set; }

            /// <summary>
            /// Called when the system has a new <see cref="MotionSensorState"/>.
            /// This is executed in the interface connection thread.
            /// </summary>
            /// <param name="electronicBubbleStateUpdate">
            /// Provides new <see cref="MotionSensorState"/>
            /// </param>
            public override void onElectronicBubbleStateUpdate(ElectronicBubbleStateUpdateProxy electronicBubbleStateUpdate)
            {
                var invokeQueue = EventInvokeQueue;
                if (invokeQueue == null)
                {
                    return;
                }

                // Same pattern as the tilt listener: the queue is read once into a local, updates
                // arriving with no queue attached are dropped, and the native state is mapped to
                // MotionSensorState before it is queued.
                invokeQueue.Enqueue(
                    new ElectronicBubbleStateChangedEventArgs(
                        MappingTable<MotionSensorStateMap, MotionSensorState, MotionSensorStateProxy>.Map.MapValueToKey(electronicBubbleStateUpdate.getElectronicBubbleState())));
            }
        }
    }
}

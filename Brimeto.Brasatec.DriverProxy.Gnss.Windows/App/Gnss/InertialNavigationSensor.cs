/*
 * Exposes a GNSS receiver's inertial navigation feature by forwarding calls to an
 * IBrasatecInertialNavigationProxy taken from the interface proxy. Mode values, IMU states and
 * streaming states are translated between client and proxy enumerations through mapping tables,
 * and calibration times are converted from POSIX seconds. Most members first check the sensor's
 * ConnectionState and throw NotConnectedException when it is Disconnected. The three events are
 * backed by ListenerBridgeContainer instances, and the nested listener classes turn proxy
 * callbacks into event args placed on an IEventInvokeQueue. Mode, calibration limit and streaming
 * calls go through one lock; the other reads do not.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.InertialNavigation;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation;

namespace App.Gnss
{
    /// <summary>
    /// Inertial navigation feature for GNSS devices.
    /// </summary>
    internal class InertialNavigationSensor : BrasatecInertialNavigationBase
    {
        /// <summary>
        /// The connection state of this sensor gates the calls, and the sensor is also handed to
        /// each listener container.
        /// </summary>
        private readonly ProxyGnssSensor _proxySensor;
        /// <summary>
        /// Obtained once in the constructor and shared by every method, property and event below.
        /// </summary>
        private readonly IBrasatecInertialNavigationProxy _inertialNavigationProxy;

        /// <summary>
        /// Each container receives the sensor and a matching add/remove pair from the inertial
        /// navigation proxy; the event accessors delegate all subscription work to it.
        /// </summary>
        private ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener> _streamingStateListenerContainer;
        private ListenerBridgeContainer<ImuDataChangedEventArgs, ImuDataListener> _imuDataListenerContainer;
        private ListenerBridgeContainer<ImuStateChangedEventArgs, ImuStateListener> _imuStateListenerContainer;
        /// <summary>
        /// Held by GetInertialNavigationMode, SetInertialNavigationMode, SetCalibrationAgeLimit and
        /// the streaming start/stop calls, so those requests reach the proxy one at a time; the
        /// other reads run outside it.
        /// </summary>
        private readonly object _bridgeLockObj = new object();


        /// <summary>
        /// When the sensor is already disconnected, the constructor throws before the proxy is
        /// fetched, so no listener containers are created.
        /// </summary>
        public InertialNavigationSensor(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            _proxySensor = proxySensor;
            if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }

            // Fetches the inertial navigation proxy from the interface proxy through the static
            // accessor on the proxy type.
            _inertialNavigationProxy = IBrasatecInertialNavigationProxy.getBrasatecInertialNavigation(interfaceProxy);

            // The add/remove method groups become delegates bound to this proxy instance, so the
            // container can register and unregister listeners without knowing the event type.
            _streamingStateListenerContainer = new ListenerBridgeContainer<StreamingStateChangedEventArgs, StreamingStateListener>(
                _proxySensor, _inertialNavigationProxy.addStreamingStateChangedListener, _inertialNavigationProxy.removeStreamingStateChangedListener);
            _imuDataListenerContainer = new ListenerBridgeContainer<ImuDataChangedEventArgs, ImuDataListener>(
                _proxySensor, _inertialNavigationProxy.addImuDataListener, _inertialNavigationProxy.removeImuDataListener);
            _imuStateListenerContainer = new ListenerBridgeContainer<ImuStateChangedEventArgs, ImuStateListener>(
                _proxySensor, _inertialNavigationProxy.addImuStateListener, _inertialNavigationProxy.removeImuStateListener);
        }

        public override InertialNavigationMode GetInertialNavigationMode()
        {
            lock (_bridgeLockObj)
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }

                // The proxy enumeration is converted back to the client enumeration through the
                // key/value pairs filled in InertialNavigationModeMap.
                InertialNavigationModeProxy mode = _inertialNavigationProxy.getInertialNavigationMode();
                return InertialNavigationModeMap.Map.MapValueToKey(mode);
            }
        }

        public override IEnumerable<InertialNavigationMode> ListSupportedInertialNavigationModes()
        {
            if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }

            // The vector is fetched from the proxy right away, after the connection check.
            InertialNavigationModeVector inertialNavigationModeVector = _inertialNavigationProxy.listSupportedInertialNavigationModes();
            // Select is deferred: each mode is mapped only when the caller enumerates the result,
            // so any failure from MapValueToKey surfaces then, not inside this method.
            return inertialNavigationModeVector.Select(modeProxy => InertialNavigationModeMap.Map.MapValueToKey(modeProxy));
        }

        public override void SetInertialNavigationMode(InertialNavigationMode mode)
        {
            lock (_bridgeLockObj)
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                // The client value is mapped before the proxy call; the table holds only Off,
                // SurveyPole and OffRoadVehicle.
                InertialNavigationModeProxy modeProxy = InertialNavigationModeMap.Map.MapKeyToValue(mode);
                _inertialNavigationProxy.setInertialNavigationMode(modeProxy);
            }
        }

        public override CalibrationAgeInformation GetCalibrationAgeInformation()
        {
            if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
            {
                throw new NotConnectedException();
            }

            // Read without taking the lock, unlike the setter below.
            CalibrationAgeInformationProxy proxyCalibrationAgeInformation = _inertialNavigationProxy.getCalibrationAgeInformation();

            // The epoch is built with DateTimeKind.Unspecified, so the result carries no UTC
            // marker; for example, a getLastCalibration value of 86400 yields one day after this
            // epoch.
            var posixTimeStampStart = new DateTime(1970, 1, 1, 0, 0, 0);
            // The calibration age limit is passed through unchanged beside the converted
            // timestamp.
            return new CalibrationAgeInformation(
                posixTimeStampStart.AddSeconds(proxyCalibrationAgeInformation.getLastCalibration()),
                proxyCalibrationAgeInformation.getCalibrationAgeLimit());
        }

        public override void SetCalibrationAgeLimit(int calibrationAgeLimit)
        {
            lock (_bridgeLockObj)
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                // The limit goes to the proxy as given; this method does no range check.
                _inertialNavigationProxy.setCalibrationAgeLimit(calibrationAgeLimit);
            }
        }



        # region Streaming State Changed Event

        public override event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged
        {
            // Subscribing and unsubscribing are left entirely to the container, which is bound to
            // the proxy's streaming-state add/remove methods.
            add { _streamingStateListenerContainer.Add(value); }
            remove { _streamingStateListenerContainer.Remove(value); }
        }

        /// <summary>
        /// Returns, whether the measurement items are actually streamed or not.
        /// </summary>
        public override StreamingState StreamingState
        {
            get
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                // Read without the lock, and mapped with the table nested in
                // StreamingStateListener.
                StreamingStateProxy streamingState = _inertialNavigationProxy.getStreamingState();
                return StreamingStateListener.StreamingStateMap.Map.MapValueToKey(streamingState);
            }
        }
        # endregion

        # region Imu State Changed Event
        public override event EventHandler<ImuStateChangedEventArgs> ImuStateChanged
        {
            // Forwards to the IMU state container, which is bound to addImuStateListener and
            // removeImuStateListener.
            add { _imuStateListenerContainer.Add(value); }
            remove { _imuStateListenerContainer.Remove(value); }
        }

        /// <summary>
        /// Returns the current IMU state.
        /// </summary>
        public override MotionSensorState ImuState
        {
            get
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                // Uses the same MotionSensorStateMap as ImuStateListener, so polled and pushed IMU
                // states share one translation.
                MotionSensorStateProxy proxy = _inertialNavigationProxy.getImuState();
                return MotionSensorStateMap.Map.MapValueToKey(proxy);
            }
        }
        #endregion Imu State Changed Event


        # region Imu Data Changed Event
        public override event EventHandler<ImuDataChangedEventArgs> ImuDataChanged
        {
            // Forwards to the IMU data container, which is bound to addImuDataListener and
            // removeImuDataListener.
            add { _imuDataListenerContainer.Add(value); }
            remove { _imuDataListenerContainer.Remove(value); }
        }


        /// <summary>
        /// Receives IMU state callbacks from the proxy and turns them into
        /// ImuStateChangedEventArgs. The two properties are its IListenerBridge members.
        /// </summary>
        private class ImuStateListener : IInertialNavigationImuStateListenerProxy, IListenerBridge<ImuStateChangedEventArgs>
        {
            private IEventInvokeQueue<ImuStateChangedEventArgs> _eventInvokeQueue;
            private EventHandler<ImuStateChangedEventArgs> _eventHandler;
            /// <see cref="IListenerBridge{T}.EventInvokeQueue"/>
            public IEventInvokeQueue<ImuStateChangedEventArgs> EventInvokeQueue
            {
                get { return _eventInvokeQueue; }
                set { _eventInvokeQueue = value; }
            }
            /// <see cref="IListenerBridge{T}.EventHandler"/>
            public EventHandler<ImuStateChangedEventArgs> EventHandler
            {
                get { return _eventHandler; }
                set { _eventHandler = value; }
            }

            ///<see cref="IInertialNavigationImuStateListenerProxy.onImuStateUpdate"/>
            public override void onImuStateUpdate(InertialNavigationImuStateUpdateProxy imuStateUpdate)
            {
                // The queue is read once into a local, so the null check and the Enqueue call act
                // on the same reference even if the property is reset in between.
                var queue = EventInvokeQueue;
                if (queue == null)
                {
                    // With no queue attached, the update is dropped without mapping.
                    return;
                }
                MotionSensorState imuState = MotionSensorStateMap.Map.MapValueToKey(imuStateUpdate.getInertialNavigationImuState());

                // The args are queued rather than raised here; delivery to subscribers happens
                // through the queue.
                queue.Enqueue(new ImuStateChangedEventArgs(imuState));
            }
        }

        /// <summary>
        /// Receives IMU data callbacks from the proxy and converts each one into
        /// ImuDataChangedEventArgs queued on its EventInvokeQueue.
        /// </summary>
        private class ImuDataListener : IInertialNavigationImuDataListenerProxy, IListenerBridge<ImuDataChangedEventArgs>
        {

            private IEventInvokeQueue<ImuDataChangedEventArgs> _eventInvokeQueue;
            private EventHandler<ImuDataChangedEventArgs> _eventHandler;

            /// <see cref="IListenerBridge{T}.EventInvokeQueue"/>
            public IEventInvokeQueue<ImuDataChangedEventArgs> EventInvokeQueue
            {
                get { return _eventInvokeQueue; }
                set { _eventInvokeQueue = value; }
            }

            /// <see cref="IListenerBridge{T}.EventHandler"/>
            public EventHandler<ImuDataChangedEventArgs> EventHandler
            {
                get { return _eventHandler; }
                set { _eventHandler = value; }
            }

            ///<see cref="IInertialNavigationImuDataListenerProxy.onImuDataUpdate"/>
            public override void onImuDataUpdate(InertialNavigationImuDataUpdateProxy imuDataUpdate)
            {

                // The data is taken from the update before the queue check, so it is read even
                // when the update is then dropped.
                InertialNavigationImuDataProxy imuData = imuDataUpdate.getInertialNavigationImuData();
                var queue = EventInvokeQueue;
                if (queue == null)
                {
                    return;
                }
                // Copies the seven values in the order yaw, pitch, roll, tiltX, tiltY, tilt and
                // tilt distance, the same order GetImuData uses.
                queue.Enqueue(new ImuDataChangedEventArgs(new ImuData(imuData.GetYaw(),
                    imuData.GetPitch(), imuData.GetRoll(), imuData.GetTiltX(), imuData.GetTiltY(), imuData.GetTilt(), imuData.GetTiltDistance())));
            }
        }
        # endregion Imu Data Changed Event

        public override ImuData GetImuData()
        {
            // Polls the proxy directly, without the connection check or lock used by most other
            // members.
            InertialNavigationImuDataProxy proxy = _inertialNavigationProxy.getImuData();

            return new ImuData(
                proxy.GetYaw(),
                proxy.GetPitch(),
                proxy.GetRoll(),
                proxy.GetTiltX(),
                proxy.GetTiltY(),
                proxy.GetTilt(),
                proxy.GetTiltDistance());

        }

        public override void StartStreamingImuData()
        {
            // The lock keeps this call and StopStreamingImuData from reaching the proxy at the
            // same time.
            lock (_bridgeLockObj)
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                _inertialNavigationProxy.startStreamingImuData();
            }
        }

        /// <summary>
        /// Stops transmission of IMU data.
        /// </summary>
        public override void StopStreamingImuData()
        {
            // The lock is taken before the connection check, so the check and the stop request run
            // as one step against the other locked calls.
            lock (_bridgeLockObj)
            {
                if (_proxySensor.ConnectionState == ConnectionState.Disconnected)
                {
                    throw new NotConnectedException();
                }
                _inertialNavigationProxy.stopStreamingImuData();
            }
        }

        /// <summary>
        /// Map InertialNavigationMode instances between their corresponding GNSS enumeration.
        /// </summary>
        internal class InertialNavigationModeMap : MappingTable<InertialNavigationModeMap, Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation.InertialNavigationMode, InertialNavigationModeProxy>
        {
            /// <summary>
            /// Create table.
            /// </summary>
            override protected void Fill()
            {
                // -----------------------------------------------------
                // |   Client proxy enumeration   | GNSS proxy enumeration |
                Add(Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation.InertialNavigationMode.Off,            InertialNavigationModeProxy.INM_Off);
                // Together with the Off pair above, these are the table's only entries; each
                // client mode is paired with exactly one proxy mode, and both lookup directions
                // use these pairs.
                Add(Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation.InertialNavigationMode.SurveyPole,      InertialNavigationModeProxy.INM_SurveyPole);
                Add(Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation.InertialNavigationMode.OffRoadVehicle,  InertialNavigationModeProxy.INM_OffRoadVehicle);
            }

        }
    }
}

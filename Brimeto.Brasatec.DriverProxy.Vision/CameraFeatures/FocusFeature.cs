/*
 * Adapts a native focus proxy to the ICameraFeatureFocus interface, forwarding each call and
 * converting enum values both ways. Three listener bridge containers carry focus state, focus
 * value and focus mode events from the proxy to managed EventHandler subscribers. FocusMode,
 * SetFocus, GetFocus, GetCurrentFocusDistance and FocusToDistance first check that the shared
 * ProxySensor is connected. Each Begin/End pair runs the matching synchronous method through
 * AsyncHelper, so it gets the same check. The nested AutoSensitivityFocusModeMap is the only
 * translation between FocusMode and FocusModeProxy in this class.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Focus;
using NotConnectedException = Brimeto.Brasatec.NotConnectedException;

namespace CameraFeatures
{
    /// <summary>
    ///     The feature focus.
    /// </summary>
    internal class FocusFeature : CameraFeatureAdapter, ICameraFeatureFocus
    {
        #region Construction/Finalization

        /// <summary>
        /// The same proxySensor is given to every listener container and kept for the connection
        /// checks, so events and calls refer to one sensor.
        /// </summary>
        public FocusFeature(ProxySensor proxySensor, ICameraFeatureFocusProxy proxy)
            : base(CameraFeatureType.Focus, proxy)
        {
            _proxy = proxy;

            // Each container receives the proxy's add and remove methods for one event kind, so
            // subscriptions made through the events below reach the proxy only through that pair.
            _eventStateChangedContainer = new ListenerBridgeContainer<FocusStateChangedEventArgs, FocusStateListener>(
                proxySensor,
                proxy.addFocusStateChangedListener,
                proxy.removeFocusStateChangedListener);
            _eventChangedContainer = new ListenerBridgeContainer<FocusChangedEventArgs, FocusListener>(
                proxySensor,
                proxy.addFocusChangedListener,
                proxy.removeFocusChangedListener);

            _eventModeChangedContainer = new ListenerBridgeContainer<FocusModeChangedEventArgs, FocusModeListener>(
                proxySensor,
                proxy.addFocusModeChangedListener,
                proxy.removeFocusModeChangedListener);

            // Later calls read ConnectionState from this field, and FocusMode, SetFocus, GetFocus,
            // GetCurrentFocusDistance and FocusToDistance throw NotConnectedException unless it is
            // Connected.
            _proxySensor = proxySensor;
        }
        #endregion Construction/Finalization

        #region Attributes

        private readonly ICameraFeatureFocusProxy _proxy;

        private readonly ProxySensor _proxySensor;

        private readonly ListenerBridgeContainer<FocusStateChangedEventArgs, FocusStateListener>
            _eventStateChangedContainer;

        private readonly ListenerBridgeContainer<FocusChangedEventArgs, FocusListener> _eventChangedContainer;

        private readonly ListenerBridgeContainer<FocusModeChangedEventArgs, FocusModeListener>
            _eventModeChangedContainer;


        #endregion Attributes

        #region Features

        #region Events

        /// <summary>
        /// Subscribing and unsubscribing go straight to the container, so removing a handler must
        /// pass the same delegate that was added.
        /// </summary>
        public event EventHandler<FocusStateChangedEventArgs> FocusStateChanged
        {
            add { _eventStateChangedContainer.Add(value); }
            remove { _eventStateChangedContainer.Remove(value); }
        }

        public event EventHandler<FocusChangedEventArgs> FocusChanged
        {
            add { _eventChangedContainer.Add(value); }
            remove { _eventChangedContainer.Remove(value); }
        }

        public event EventHandler<FocusModeChangedEventArgs> FocusModeChanged
        {
            add { _eventModeChangedContainer.Add(value); }
            remove { _eventModeChangedContainer.Remove(value); }
        }

        #endregion

        #region Properties

        public FocusState CurrentFocusState
        {
            get
            {
                // Converts with FocusStateListener's FocusStateMap, the table the state listener
                // also uses, and reads the proxy without a connection check.
                return FocusStateListener.FocusStateMap.Map.MapValueToKey(_proxy.getCurrentFocusState());
            }
        }

        /// <summary>
        /// Getter and setter convert through AutoSensitivityFocusModeMap in opposite directions, so
        /// a value read here can be written back unchanged.
        /// </summary>
        public FocusMode FocusMode
        {
            get
            {
                if (_proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // The proxy's FocusModeProxy is turned back into the interface FocusMode by a
                // reverse lookup in the map.
                return AutoSensitivityFocusModeMap.Map.MapValueToKey(_proxy.getFocusMode());
            }
            set
            {
                if (_proxySensor.ConnectionState != ConnectionState.Connected)
                {
                    throw new NotConnectedException();
                }
                // AutoSensitivityFocusModeMap holds only the four auto-sensitivity modes; a FocusMode outside
                // those has no entry to map to.
                _proxy.setFocusMode(AutoSensitivityFocusModeMap.Map.MapKeyToValue(value));
            }
        }


        /// <summary>
        /// No connection check is made here, and IsSupported depends on this method.
        /// </summary>
        public IEnumerable<FocusMode> ListSupportedFocusModes()
        {
            // The proxy is queried once, when this method is called.
            FocusModeVectorVision supFocusModeProxy = _proxy.listSupportedFocusModes();
            // Select is deferred, so each proxy mode is mapped only when the caller enumerates the
            // result, and each new enumeration maps it again.
            return supFocusModeProxy.Select(supportedFocusMode => AutoSensitivityFocusModeMap.Map.MapValueToKey(supportedFocusMode));
        }


        public bool IsSupported(FocusMode focusMode)
        {
            // Each call asks the proxy again for its list. For example, if the proxy reports
            // AUTO_SENSITIVITY_LOW and AUTO_SENSITIVITY_HIGH,
            // IsSupported(FocusMode.AutoSensitivityMedium) returns false.
            return ListSupportedFocusModes().Contains(focusMode);
        }

        /// <summary>
        /// Stepper bounds come from the proxy as they are. SetFocus passes positions on without
        /// comparing them to these bounds.
        /// </summary>
        public Int32 MinimalStepperPosition
        {
            get { return _proxy.getMinimumPositionStep(); }
        }

        public Int32 MaximalStepperPosition
        {
            get { return _proxy.getMaximumPositionStep(); }
        }

        #endregion

        #region Methods

        /// <summary>
        /// Sends a raw stepper position to the proxy once the sensor is connected.
        /// </summary>
        public void SetFocus(Int32 stepperPosition)
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            _proxy.setPositionStep(stepperPosition);
        }

        public IAsyncResult BeginSetFocus(Int32 stepperPosition, AsyncCallback callback, Object state)
        {
            // The connection check and the proxy call live in the lambda, so they happen when
            // AsyncHelper runs it. A NotConnectedException then belongs to the asynchronous
            // operation.
            return AsyncHelper.BeginMethod(() => SetFocus(stepperPosition), callback, state);
        }

        public IAsyncResult BeginSetFocus(Int32 stepperPosition, AsyncCallback callback)
        {
            // Same as the overload above, with a null state object.
            return AsyncHelper.BeginMethod(() => SetFocus(stepperPosition), callback, null);
        }

        public void EndSetFocus(IAsyncResult asyncResult)
        {
            // Completes an operation started by either BeginSetFocus overload.
            AsyncHelper.EndMethod(asyncResult);
        }

        public Int32 GetFocus()
        {
            // Connection is checked before the proxy position is read.
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }

            return _proxy.getPositionStep();
        }

        public IAsyncResult BeginGetFocus(AsyncCallback callback, Object state)
        {
            return AsyncHelper.BeginMethod(() => GetFocus(), callback, state);
        }

        public IAsyncResult BeginGetFocus(AsyncCallback callback)
        {
            return AsyncHelper.BeginMethod(() => GetFocus(), callback, null);
        }

        public Int32 EndGetFocus(IAsyncResult asyncResult)
        {
            // The type argument must match the Int32 that GetFocus returns for the result to come
            // back typed.
            return AsyncHelper.EndMethod<Int32>(asyncResult);
        }

        /// <summary>
        /// Returns the proxy's current focus distance as a Double, with no unit conversion.
        /// </summary>
        public Double GetCurrentFocusDistance()
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            return _proxy.getCurrentFocusDistance();
        }

        public IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback, Object state)
        {
            return AsyncHelper.BeginMethod(() => GetCurrentFocusDistance(), callback, state);
        }

        public IAsyncResult BeginGetCurrentFocusDistance(AsyncCallback callback)
        {
            return AsyncHelper.BeginMethod(() => GetCurrentFocusDistance(), callback, null);
        }

        public Double EndGetCurrentFocusDistance(IAsyncResult asyncResult)
        {
            // Double here matches the return type of GetCurrentFocusDistance.
            return AsyncHelper.EndMethod<Double>(asyncResult);
        }

        /// <summary>
        /// Hands the distance to the proxy unchanged once the sensor is connected.
        /// </summary>
        public void FocusToDistance(Double distance)
        {
            if (_proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            _proxy.focusToDistance(distance);
        }

        public IAsyncResult BeginFocusToDistance(Double distance, AsyncCallback callback, Object state)
        {
            // As with BeginSetFocus, the connection check runs inside the asynchronous operation.
            return AsyncHelper.BeginMethod(() => FocusToDistance(distance), callback, state);
        }

        public IAsyncResult BeginFocusToDistance(Double distance, AsyncCallback callback)
        {
            return AsyncHelper.BeginMethod(() => FocusToDistance(distance), callback, null);
        }

        public void EndFocusToDistance(IAsyncResult asyncResult)
        {
            // Completes an operation started by either BeginFocusToDistance overload.
            AsyncHelper.EndMethod(asyncResult);
        }

        #endregion Methods

        #endregion Features

        #region ValueMapping

        /// <summary>
        ///     Mapping of focus mode-values between interface and proxy.
        /// </summary>
        public class AutoSensitivityFocusModeMap : MappingTable<AutoSensitivityFocusModeMap, FocusMode, FocusModeProxy>
        {
            /// <summary>Mapping of focus mode-values between interface and proxy.</summary>
            protected override void Fill()
            {
                // Each Add pairs an interface mode with its proxy mode. Both lookup directions
                // used in FocusMode and ListSupportedFocusModes come from these four pairs.
                Add(FocusMode.AutoSensitivityLow, FocusModeProxy.AUTO_SENSITIVITY_LOW);
                Add(FocusMode.AutoSensitivityMedium, FocusModeProxy.AUTO_SENSITIVITY_MEDIUM);
                Add(FocusMode.AutoSensitivityHigh, FocusModeProxy.AUTO_SENSITIVITY_HIGH);
                Add(FocusMode.AutoSensitivitySuperHigh, FocusModeProxy.AUTO_SENSITIVITY_SUPER_HIGH);
            }
        }

        #endregion ValueMapping
    }
}

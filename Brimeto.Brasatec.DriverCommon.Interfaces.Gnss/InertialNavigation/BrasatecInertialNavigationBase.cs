/*
 * Adapts a synchronous inertial-navigation driver contract to the Begin/End asynchronous pattern.
 * Subclasses implement the abstract synchronous operations: getting and setting the mode, listing
 * supported modes, calibration age, IMU data, and starting or stopping IMU streaming. Each Begin
 * method passes the matching synchronous method as a delegate to AsyncHelper.BeginMethod. Each End
 * method hands the returned IAsyncResult to AsyncHelper.EndMethod, using the generic form when the
 * operation yields a value. The overloads without a state argument forward to the full overloads
 * with a null state, so overriding the full overload changes both.
 */
using System;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.InertialNavigation;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.InertialNavigation
{
    /// <summary>
    /// Base class for the IBrasatecInertialNavigation interface.
    /// </summary>
    public abstract class BrasatecInertialNavigationBase : IBrasatecInertialNavigation
    {
        #region IBrasatecInterface Members

        /// <inheritdoc />
        public InterfaceType InterfaceType
        {
            // Fixed for every subclass, so callers can identify this object as an inertial
            // navigation interface without knowing the concrete driver.
            get { return InterfaceTypeGnss.InertialNavigation; }
        }

        #endregion IBrasatecInterface Members

        #region IBrasatecInertialNavigation Members

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetInertialNavigationMode(AsyncCallback callback, object state)
        {
            // The work done asynchronously is whatever the subclass's GetInertialNavigationMode
            // does, and its result is collected by passing the IAsyncResult returned here to
            // EndGetInertialNavigationMode.
            return AsyncHelper.BeginMethod(GetInertialNavigationMode, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetInertialNavigationMode(AsyncCallback callback)
        {
            // Forwards with a null state object.
            return BeginGetInertialNavigationMode(callback, null);
        }

        /// <inheritdoc />
        public abstract InertialNavigationMode GetInertialNavigationMode();

        /// <inheritdoc />
        public virtual InertialNavigationMode EndGetInertialNavigationMode(IAsyncResult asyncResult)
        {
            // The type argument has to match the return type of the delegate given to
            // AsyncHelper.BeginMethod in BeginGetInertialNavigationMode.
            return AsyncHelper.EndMethod<InertialNavigationMode>(asyncResult);
        }

        /// <inheritdoc />
        public virtual bool IsSupported(InertialNavigationMode mode)
        {
            // Asks the subclass for its supported list on every call and tests it with LINQ
            // Contains using default equality, so an empty list makes every mode unsupported.
            return ListSupportedInertialNavigationModes().Contains(mode);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetInertialNavigationMode(InertialNavigationMode mode, AsyncCallback callback, object state)
        {
            // The mode is passed to AsyncHelper.BeginMethod together with the setter delegate, so
            // the asynchronous call applies this value.
            return AsyncHelper.BeginMethod(SetInertialNavigationMode, mode, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetInertialNavigationMode(InertialNavigationMode mode, AsyncCallback callback)
        {
            // Forwards with a null state object.
            return BeginSetInertialNavigationMode(mode, callback, null);
        }

        /// <inheritdoc />
        public virtual void EndSetInertialNavigationMode(IAsyncResult asyncResult)
        {
            // Uses the non-generic EndMethod because SetInertialNavigationMode returns nothing.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public abstract void SetInertialNavigationMode(InertialNavigationMode mode);

        /// <inheritdoc />
        public abstract System.Collections.Generic.IEnumerable<InertialNavigationMode> ListSupportedInertialNavigationModes();

        /// <inheritdoc />
        public abstract CalibrationAgeInformation GetCalibrationAgeInformation();

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback, object state)
        {
            // The calibration age query runs through the subclass's GetCalibrationAgeInformation,
            // and EndGetCalibrationAgeInformation retrieves its result.
            return AsyncHelper.BeginMethod(GetCalibrationAgeInformation, asyncCallback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback)
        {
            // Forwards with a null state object.
            return BeginGetCalibrationAgeInformation(asyncCallback, null);
        }

        /// <inheritdoc />
        public virtual CalibrationAgeInformation EndGetCalibrationAgeInformation(IAsyncResult asyncResult)
        {
            // The type argument matches the return type of GetCalibrationAgeInformation, the
            // delegate given to AsyncHelper.BeginMethod in BeginGetCalibrationAgeInformation.
            return AsyncHelper.EndMethod<CalibrationAgeInformation>(asyncResult);
        }

        /// <inheritdoc />
        public abstract void SetCalibrationAgeLimit(int calibrationAgeLimit);

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback, object state)
        {
            // No range check is made here, so any int, including zero or a negative value, reaches
            // the subclass's SetCalibrationAgeLimit unchanged.
            return AsyncHelper.BeginMethod(SetCalibrationAgeLimit, calibrationAgeLimit, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback)
        {
            // Forwards with a null state object.
            return BeginSetCalibrationAgeLimit(calibrationAgeLimit, callback, null);
        }

        /// <inheritdoc />
        public virtual void EndSetCalibrationAgeLimit(IAsyncResult asyncResult)
        {
            // Non-generic because SetCalibrationAgeLimit returns nothing.
            AsyncHelper.EndMethod(asyncResult);
        }

        #endregion IBrasatecInertialNavigation Members

        #region Streaming

        /// <inheritdoc />
        public virtual event EventHandler<Brimeto.Brasatec.Interfaces.StreamingStateChangedEventArgs> StreamingStateChanged;

        private readonly Brimeto.Brasatec.Interfaces.StreamingState mStreamingState;

        /// <inheritdoc />
        public virtual Brimeto.Brasatec.Interfaces.StreamingState StreamingState
        {
            get { return mStreamingState; }
        }

        #endregion Streaming

        #region IMU state

        /// <summary>
        /// Event to indicate that the IMU status has changed.
        /// </summary>
        public virtual event EventHandler<ImuStateChangedEventArgs> ImuStateChanged;

        private readonly MotionSensorState mImuState;

        /// <summary>
        /// Current state of the IMU.
        /// </summary>
        public virtual MotionSensorState ImuState
        {
            get { return mImuState; }
        }

        #endregion IMU state

        #region IMU data

        /// <summary>
        /// Event to indicate that the IMU data has changed.
        /// </summary>
        public virtual event EventHandler<ImuDataChangedEventArgs> ImuDataChanged;

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetImuData(AsyncCallback callback, object state)
        {
            // A single IMU data read runs through the subclass's GetImuData; its result is
            // retrieved with EndGetImuData.
            return AsyncHelper.BeginMethod(GetImuData, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginGetImuData(AsyncCallback callback)
        {
            // Forwards with a null state object.
            return BeginGetImuData(callback, null);
        }

        /// <inheritdoc />
        public abstract ImuData GetImuData();

        /// <inheritdoc />
        public virtual ImuData EndGetImuData(IAsyncResult asyncResult)
        {
            // The type argument matches GetImuData's return type, the delegate given to
            // AsyncHelper.BeginMethod in BeginGetImuData.
            return AsyncHelper.EndMethod<ImuData>(asyncResult);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginStartStreamingImuData(AsyncCallback callback, object state)
        {
            // Wraps the subclass's StartStreamingImuData; completion is observed through
            // EndStartStreamingImuData with the returned IAsyncResult.
            return AsyncHelper.BeginMethod(StartStreamingImuData, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginStartStreamingImuData(AsyncCallback callback)
        {
            // Forwards with a null state object.
            return BeginStartStreamingImuData(callback, null);
        }

        /// <inheritdoc />
        public abstract void StartStreamingImuData();

        /// <inheritdoc />
        public virtual void EndStartStreamingImuData(IAsyncResult asyncResult)
        {
            // Non-generic because starting the stream returns no value.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginStopStreamingImuData(AsyncCallback callback, object state)
        {
            // Wraps the subclass's StopStreamingImuData in the same way as the start request.
            return AsyncHelper.BeginMethod(StopStreamingImuData, callback, state);
        }

        /// <inheritdoc />
        public virtual IAsyncResult BeginStopStreamingImuData(AsyncCallback asyncCallback)
        {
            // Forwards with a null state object.
            return BeginStopStreamingImuData(asyncCallback, null);
        }

        /// <inheritdoc />
        public abstract void StopStreamingImuData();

        /// <inheritdoc />
        public virtual void EndStopStreamingImuData(IAsyncResult asyncResult)
        {
            // Non-generic because stopping the stream returns no value.
            AsyncHelper.EndMethod(asyncResult);
        }

        #endregion IMU data
    }
}

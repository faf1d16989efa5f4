/*
 * Abstract base for an electronic bubble driver: subclasses implement the synchronous tilt,
 * streaming and calibration-age operations, and the base wraps each one in a Begin/End pair
 * through AsyncHelper. Each Begin method passes the matching abstract method, and any argument, to
 * AsyncHelper.BeginMethod, and the End method gets the result back with AsyncHelper.EndMethod on
 * the same IAsyncResult. The base also keeps the streaming state and the bubble state. Subclasses
 * report changes by assigning StreamingState or by calling OnTiltValuesChanged and
 * OnElectronicBubbleStateChanged, and these raise the events.
 */
using System;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.ElectronicBubble;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    /// <summary>Implements <see cref="IBrasatecElectronicBubble"/></summary>
    public abstract class BrasatecElectronicBubbleBase : IBrasatecElectronicBubble
    {
        public event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        /// <summary>
        /// Starts as Stopped. Subclasses change it only through the protected setter below.
        /// </summary>
        private StreamingState streamingState = StreamingState.Stopped;

        public StreamingState StreamingState
        {
            get
            {
                return streamingState;
            }
            protected set
            {
                // The field is written before the event is raised, so a handler that reads
                // StreamingState sees the new value. The event fires on every assignment, even
                // when the value is unchanged.
                streamingState = value;
                StreamingStateChanged?.Invoke(this, new StreamingStateChangedEventArgs(value));
            }
        }

        public virtual event EventHandler<ElectronicBubbleStateChangedEventArgs> ElectronicBubbleStateChanged;
        /// <summary>
        /// Written only by the constructor and OnElectronicBubbleStateChanged. Only the latter
        /// raises ElectronicBubbleStateChanged.
        /// </summary>
        private MotionSensorState electronicBubbleState;

        public virtual MotionSensorState ElectronicBubbleState
        {
            get
            {
                return electronicBubbleState;
            }
            // Assigning here raises no event, so the constructor's default state is set silently.
            private set
            {
                electronicBubbleState = value;
            }
        }

        public virtual event EventHandler<TiltValuesChangedEventArgs> TiltValuesChanged;

        public virtual IAsyncResult BeginGetTiltValues(AsyncCallback asyncCallback, object state)
        {
            // The result comes back through EndGetTiltValues with the IAsyncResult returned here.
            return AsyncHelper.BeginMethod<TiltValues>(GetTiltValues, asyncCallback, state);
        }

        public virtual IAsyncResult BeginGetTiltValues(AsyncCallback asyncCallback)
        {
            // Overloads without a state argument forward null. Every Begin method below follows
            // the same pattern.
            return BeginGetTiltValues(asyncCallback, null);
        }

        public virtual TiltValues EndGetTiltValues(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<TiltValues>(asyncResult);
        }

        public virtual IAsyncResult BeginStartStreamingTiltValues(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(StartStreamingTiltValues, asyncCallback, state);
        }

        public virtual IAsyncResult BeginStartStreamingTiltValues(AsyncCallback asyncCallback)
        {
            return BeginStartStreamingTiltValues(asyncCallback, null);
        }

        public virtual IAsyncResult BeginStartStreamingTiltValues(PositionRate tiltRate, AsyncCallback asyncCallback, object state)
        {
            // The generic overload carries tiltRate along with the call, so the rate-taking
            // StartStreamingTiltValues overload is the one invoked, not the parameterless one.
            return AsyncHelper.BeginMethod<PositionRate>(StartStreamingTiltValues, tiltRate, asyncCallback, state);
        }

        public virtual IAsyncResult BeginStartStreamingTiltValues(PositionRate tiltRate, AsyncCallback asyncCallback)
        {
            return BeginStartStreamingTiltValues(tiltRate, asyncCallback, null);
        }

        public virtual void EndStartStreamingTiltValues(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual IAsyncResult BeginStopStreamingTiltValues(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(StopStreamingTiltValues, asyncCallback, state);
        }

        public virtual IAsyncResult BeginStopStreamingTiltValues(AsyncCallback asyncCallback)
        {
            return BeginStopStreamingTiltValues(asyncCallback, null);
        }

        public virtual void EndStopStreamingTiltValues(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod<CalibrationAgeInformation>(GetCalibrationAgeInformation, asyncCallback, state);
        }

        public virtual IAsyncResult BeginGetCalibrationAgeInformation(AsyncCallback asyncCallback)
        {
            return BeginGetCalibrationAgeInformation(asyncCallback, null);
        }

        public virtual CalibrationAgeInformation EndGetCalibrationAgeInformation(IAsyncResult asyncResult)
        {
            return AsyncHelper.EndMethod<CalibrationAgeInformation>(asyncResult);
        }

        public virtual IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback, object state)
        {
            // The limit value is handed to the abstract SetCalibrationAgeLimit when the operation
            // runs.
            return AsyncHelper.BeginMethod<int>(SetCalibrationAgeLimit, calibrationAgeLimit, callback, state);
        }

        public virtual IAsyncResult BeginSetCalibrationAgeLimit(int calibrationAgeLimit, AsyncCallback callback)
        {
            return BeginSetCalibrationAgeLimit(calibrationAgeLimit, callback, null);
        }

        public virtual void EndSetCalibrationAgeLimit(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Raises the <see cref="TiltValuesChanged"/> event.
        /// </summary>
        /// <param name="tiltValues">Tilt values</param>
        protected void OnTiltValuesChanged(TiltValues tiltValues)
        {
            // Raised on every call with no check for change. If there are no subscribers, the
            // null-conditional makes this a no-op.
            TiltValuesChanged?.Invoke(this, new TiltValuesChangedEventArgs(tiltValues));
        }

        /// <summary>
        /// Raises the <see cref="ElectronicBubbleStateChanged"/> event.
        /// </summary>
        /// <param name="bubbleState">Electronic bubble state</param>
        protected void OnElectronicBubbleStateChanged(MotionSensorState bubbleState)
        {
            // only event when the value has changed
            bool eventChanged = (bubbleState != ElectronicBubbleState);
            // Compared before storing, so the event fires only on a real change. Reporting A and
            // then A again raises nothing; reporting A and then B raises one event carrying B, and
            // handlers already see B in ElectronicBubbleState.
            ElectronicBubbleState = bubbleState;
            if (eventChanged)
                ElectronicBubbleStateChanged?.Invoke(this, new ElectronicBubbleStateChangedEventArgs(bubbleState));
        }

        public InterfaceType InterfaceType
        {
            get
            {
                // The same for every subclass, whatever its device.
                return InterfaceTypeGnss.ElectronicBubble;
            }
        }

        public BrasatecElectronicBubbleBase(MotionSensorState defaultState)
        {
            // Uses the private setter, so no ElectronicBubbleStateChanged is raised for the
            // default state.
            ElectronicBubbleState = defaultState;
        }

        /// <summary>
        /// The abstract operations below are the synchronous work that the Begin wrappers pass to
        /// AsyncHelper. Subclasses decide how each one reaches the device.
        /// </summary>
        public abstract TiltValues GetTiltValues();

        public abstract void StartStreamingTiltValues();

        public abstract void StartStreamingTiltValues(PositionRate tiltRate);

        public abstract void StopStreamingTiltValues();

        public abstract CalibrationAgeInformation GetCalibrationAgeInformation();

        public abstract void SetCalibrationAgeLimit(int calibrationAgeLimit);
    }
}

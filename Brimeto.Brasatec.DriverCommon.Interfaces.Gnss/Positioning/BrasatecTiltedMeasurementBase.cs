using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.Interfaces;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
	/// <summary>
	/// Interface used to communicate with an Universal CI sensor supporting IBrasatecTiltedMeasurementBeta interface.
	/// </summary>
	public abstract class BrasatecTiltedMeasurementBase : IBrasatecTiltedMeasurementBeta
	{
        #region Private Declarations
        /// <summary>
        /// Sensor used as Backing Sensor
        /// </summary>
        private readonly ISensor _sensor;

        /// <summary>
        /// Derived classes may write this field directly to change state silently; only the
        /// CurrentStreamingState setter raises the event.
        /// </summary>
        protected StreamingState StreamingState;
		private IBrasatecRtkSurvey _brasatecRtkSurvey;

        #endregion


		/// <summary>
		/// Gets the current tilt sensor state
		/// </summary>
		/// <returns>The current state</returns>
		public abstract TiltSensorCalibrationState GetTiltSensorCalibrationState();

        /// <summary>
        /// Primary constructor for the BrasatecTiltedMeasurementBase.  
        /// </summary>
        /// <param name="sensor">A connected communication interface.</param>
		protected BrasatecTiltedMeasurementBase(ISensor sensor)
		{
			// The cast requires the sensor to derive from SensorBase; any other ISensor throws
			// InvalidCastException here, before the object exists.
			_sensor = (SensorBase)sensor;
			// The sensor must also implement IBrasatecInterfaceProvider or this cast throws. The survey
			// interface is fetched once, at construction.
			_brasatecRtkSurvey = ((IBrasatecInterfaceProvider)sensor).GetInterface<IBrasatecRtkSurvey>();
			// Starts as Unknown without raising StreamingStateChanged, since the field is set
			// directly rather than through the property.
			StreamingState = StreamingState.Unknown;
		}

		#region Streaming state
        /// <summary>
        /// This event is raised whenever the streamed interface's state is changed.
        /// </summary>
		public virtual event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;

        /// <summary>
        /// The current state of the streamed object.  
        /// </summary>
        /// <remarks>
        /// This state is used to indicate to the client if 
        /// data present in the streamed data buffer is valid.
        /// </remarks>
		public StreamingState CurrentStreamingState
		{
			get
			{
				return StreamingState;
			}
			protected set
			{
				// The field is updated before the event fires, so handlers reading
				// CurrentStreamingState see the new value. The event fires even when the value is
				// unchanged.
				StreamingState = value;
				OnStreamingStateChanged(this, new StreamingStateChangedEventArgs(value));
			}
		}

		private void OnStreamingStateChanged(object sender, StreamingStateChangedEventArgs e)
		{
			// Copying the delegate to a local first keeps the null check and the invocation on the
			// same list, even if a handler unsubscribes on another thread in between.
			EventHandler<StreamingStateChangedEventArgs> streamingStateChangedEvent = StreamingStateChanged;
			if (streamingStateChangedEvent != null)
			{
				streamingStateChangedEvent(sender, e);
			}
		}
		#endregion

		#region IPositioning Interface
		/// <summary>
		/// Triggered when new observations are available
		/// </summary>
		/// <remarks> This event must be implemented and triggered when positioning events are available</remarks>
		public virtual event EventHandler<PositioningObservationEventArgs> NewPositioningObservations;

		#endregion
		/// <summary>
		/// Starts positioining.   This command will trigger the
		/// NewPositioningObservations event, which will provide the client observation data.
		/// </summary>
		/// <param name="callback">A callback to call when the asynchronous operation completes.</param>
		/// <param name="state">State information about the asynchronous operation.</param>
		/// <returns>An async result that can be passed to EndStartPositioning.</returns>
		public virtual IAsyncResult BeginStartPositioning(AsyncCallback callback, object state)
		{
			// The abstract StartPositioning runs through AsyncHelper; an exception it throws is
			// expected to surface when EndStartPositioning is called.
			return AsyncHelper.BeginMethod(StartPositioning, callback, state);
		}

		/// <summary>
		/// Starts positioining.   This command will trigger the
		/// NewPositioningObservations event, which will provide the client observation data.
		/// </summary>
		/// <param name="callback">A callback to call when the asynchronous operation completes.</param>
		/// <returns>An async result that can be passed to EndStartPositioning.</returns>
		public virtual IAsyncResult BeginStartPositioning(AsyncCallback callback)
		{
			// Overload with no state object; it forwards null as the state.
			return BeginStartPositioning(callback, null);
		}
		/// <summary>
		/// the end operation for BeginStartPositioning.
		/// </summary>
		/// <param name="asyncResult">The IAsyncResult returned by the call to BeginStartPositioning</param>
		public virtual void EndStartPositioning(IAsyncResult asyncResult)
		{
			// Completes the operation begun by BeginStartPositioning and rethrows any failure from
			// StartPositioning.
			AsyncHelper.EndMethod(asyncResult);
		}

		/// <summary>
		/// stops positioning
		/// </summary>
		/// <param name="callback">A callback to call when the asynchronous operation completes.</param>
		/// <param name="state">State information about the asynchronous operation.</param>
		/// <returns>An async result that can be passed to EndStopPositioning.</returns>
		public virtual IAsyncResult BeginStopPositioning(AsyncCallback callback, object state)
		{
			// Same pattern as BeginStartPositioning, running the abstract StopPositioning.
			return AsyncHelper.BeginMethod(StopPositioning, callback, state);
		}

		/// <summary>
		/// Stops positioining
		/// </summary>
		/// <param name="callback">A callback to call when the asynchronous operation completes.</param>
		/// <returns>An async result that can be passed to EndStopPositioning.</returns>
		public virtual IAsyncResult BeginStopPositioning(AsyncCallback callback)
		{
			return BeginStopPositioning(callback, null);
		}

		/// <summary>
		/// The end operation for BeginStopPositioning.
		/// </summary>
		/// <param name="asyncResult">The IAsyncResult returned by the call to BeginStopPositioning</param>
		public virtual void EndStopPositioning(IAsyncResult asyncResult)
		{
			// Completes the operation begun by BeginStopPositioning.
			AsyncHelper.EndMethod(asyncResult);
		}
		/// <summary>
		/// Starts positioning
		/// </summary>
		public abstract void StartPositioning();

		/// <summary>
		/// Stops positioning
		/// </summary>
		public abstract void StopPositioning();

        /// <summary>
        /// Helper method to raise new PositioningObservationEvent
        /// </summary>
        /// <param name="sender">The object that send this event</param>
        /// <param name="e">event arguments include positioning observation</param>
        protected virtual void OnNewPositioningObservations(object sender, PositioningObservationEventArgs e)
        {
            try
            {
                // Coordinates are transformed in place before subscribers run, so handlers see
                // transformed values. The observations must be an ObservationContainer or the cast
                // throws, and no handler is called.
                CoordinateMivimextion.TransformCoordinates((SensorBase)_sensor, (ObservationContainer)e.GetObservations());
                EventHandler<PositioningObservationEventArgs> newPositioningObservationsEvent = NewPositioningObservations;
                if (newPositioningObservationsEvent != null)
                {
                    // A handler that throws stops any later handlers and falls into the catch
                    // below, so the exception never reaches the caller.
                    newPositioningObservationsEvent(sender, e);
                }
            }
            catch (Exception ex)
            {
                // Every failure is only logged, by message text, and then swallowed. If _sensor is
                // not a SensorBase, nothing is logged at all.
                SensorBase sensorBase = _sensor as SensorBase;
                if (sensorBase != null)
                {
                    sensorBase.ErrorLog("BrasatecPositioningBase", "OnNewPositioningObservations get exception: {0}", new object[1] { ex.Message });
                }
            }
        }
        /// <summary>Get the type of this interface.</summary>
        public InterfaceType InterfaceType
        {
            get
            {
                // Every derived driver reports the same type, TiltedMeasurement.
                return InterfaceTypeGnss.TiltedMeasurement;
            }
        }
    }
}

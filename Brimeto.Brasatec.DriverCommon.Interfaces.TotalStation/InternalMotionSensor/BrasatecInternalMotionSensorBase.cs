using System;
using Brimeto.Brasatec.Interfaces;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InternalMotionSensor
{
    using Brasatec = Brimeto.Brasatec.Interfaces.TotalStation.InternalMotionSensor;

    /// <summary>
    /// Base class for a Internal Motion Sensor implementation.
    /// This base class has implementations for events and streaming state 
    /// in order to help the driver writer.
    /// </summary>
    public abstract class BrasatecInternalMotionSensorBase : Brasatec.IBrasatecInternalMotionSensor
    {
        /// <summary>
        /// Current streaming state. 
        /// </summary>
        protected StreamingState CurrentStreamingState;
        /// <summary>
        /// Default constructor. Sets streaming state to disconnected
        /// </summary>
        protected BrasatecInternalMotionSensorBase()
        {
            // Going through the protected setter here means StreamingStateChanged is raised during
            // construction, so it fires before any handler can be attached and is dropped.
            StreamingState = StreamingState.Disconnected;
        }

        #region StreamingStateChanged 
        /// <summary>
        /// Event sent when the motion observation stream changes.
        /// </summary>
        public virtual event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;
        /// <summary>
        /// Getter and setter for the streaming state of the motion sensor observations. 
        /// The setter also raises the StreamingStateChanged event.
        /// </summary>
        public StreamingState StreamingState
        {
            get
            {
                return CurrentStreamingState;
            }
            protected set
            {
                CurrentStreamingState = value;
                // The field is written before the event is raised, so handlers that read
                // StreamingState see the new value. The event fires on every assignment, even when
                // the value is unchanged.
                OnStreamingStateChanged(this, new StreamingStateChangedEventArgs(value));
            }
        }

        /// <summary>
        /// Private and non-virtual, so derived classes can only raise this event by assigning
        /// StreamingState.
        /// </summary>
        private void OnStreamingStateChanged(object sender, StreamingStateChangedEventArgs e)
        {
            // Copying the delegate to a local first means a handler unsubscribing on another
            // thread between the null check and the call cannot cause a NullReferenceException.
            EventHandler<StreamingStateChangedEventArgs> streamingStateChangedEventHandler = StreamingStateChanged;
            if (streamingStateChangedEventHandler == null)
                return;

            // Handlers run synchronously on the caller's thread. An exception thrown by a handler
            // propagates out of the StreamingState setter after the field has already changed.
            streamingStateChangedEventHandler(sender, e);
        }
        #endregion

        #region NewMotionObservations 
        /// <summary>
        /// Event sent from the Motion Sensor when new observations are available.
        /// </summary>
        public virtual event EventHandler<Brasatec.MotionObservationEventArgs> NewMotionObservations;
        /// <summary>
        /// Helper method to raise motion observation event. 
        /// This method should be used by derived classes. 
        /// </summary>
        /// <param name="sender">Motion sensor object</param>
        /// <param name="e">Motion observation data for event</param>
        protected virtual void OnNewMotionObservations(object sender, Brasatec.MotionObservationEventArgs e)
        {
            // The local copy guards the null check against concurrent unsubscription, the same as
            // for StreamingStateChanged.
            EventHandler<Brasatec.MotionObservationEventArgs> newMotionObservationsEventHandler = NewMotionObservations;
            if (newMotionObservationsEventHandler == null)
                return;

            // Handlers run synchronously on the thread that raised the event. A slow handler
            // delays the derived class that is producing observations.
            newMotionObservationsEventHandler(sender, e);
        }
        #endregion

        #region streaming
        /// <summary>Starts streaming motion observations. 
        /// A new streaming cannot be started until the current 
        /// streaming has been stopped.
        /// <para>Typical scenario from TSI perspective is that of instrumentation 
        /// application that needs continuous level and tilt information 
        /// for instrument setup.
        /// </para>
        /// </summary>
        /// <exception cref="Brimeto.Brasatec.BrasatecExceptions.BrasatecInterfaceInvalidOperationException">If device was already streaming motion observations.</exception>
        /// <exception cref="Brimeto.Brasatec.BrasatecExceptions.BrasatecInterfaceCommunicationException">If request could not be initiated.
        /// There may be interface specific documentation in how to deal with this.</exception>
        /// <example>
        /// <code source="..\Documentation\Examples\IMS\Method_StartStreaming.cs" />
        /// </example>
        public abstract void StartStreaming();
        /// <summary>Stop streaming motion observations. 
        /// Streaming must be started for this function to succeed.
        /// <para>Typical scenario from TSI perspective is that of instrumentation application 
        /// when shutting down.
        /// </para>
        /// </summary>
        /// <exception cref="Brimeto.Brasatec.BrasatecExceptions.BrasatecInterfaceInvalidOperationException">If device was not streaming motion observations.</exception>
        /// <exception cref="Brimeto.Brasatec.BrasatecExceptions.BrasatecInterfaceCommunicationException">if request could not be initiated. 
        /// There may be interface specific documentation in how to deal with these.</exception>
        /// <example>
        /// <code source="..\Documentation\Examples\IMS\Method_StopStreaming.cs" />
        /// </example>
        public abstract void StopStreaming();
        #endregion
        #region IAsynchronous Methods
        /// <summary>Helper for BeginStartStreaming.</summary>
        public virtual IAsyncResult BeginStartStreaming(AsyncCallback callback, object state)
        {
            // The abstract StartStreaming is handed to AsyncHelper, so any exception it throws
            // surfaces wherever AsyncHelper reports it, normally in EndStartStreaming.
            return AsyncHelper.BeginMethod(StartStreaming, callback, state);
        }
        /// <summary>Helper for BeginStartStreaming.</summary>
        public virtual IAsyncResult BeginStartStreaming(AsyncCallback callback)
        {
            // Passes a null state object, so IAsyncResult.AsyncState is null for callers using
            // this overload.
            return BeginStartStreaming(callback, null);
        }
        /// <summary>Helper for EndStartStreaming.</summary>
        public virtual void EndStartStreaming(IAsyncResult asyncResult)
        {
            // Takes the IAsyncResult returned by BeginStartStreaming and hands it to AsyncHelper,
            // which completes the call.
            AsyncHelper.EndMethod(asyncResult);
        }
        /// <summary>Helper for BeginStopStreaming.</summary>
        public virtual IAsyncResult BeginStopStreaming(AsyncCallback callback, object state)
        {
            // Wraps StopStreaming the same way BeginStartStreaming wraps StartStreaming.
            return AsyncHelper.BeginMethod(StopStreaming, callback, state);
        }
        /// <summary>Helper for BeginStopStreaming.</summary>
        public virtual IAsyncResult BeginStopStreaming(AsyncCallback callback)
        {
            // Passes a null state object, so IAsyncResult.AsyncState is null.
            return BeginStopStreaming(callback, null);
        }
        /// <summary>Helper for EndStopStreaming.</summary>
        public virtual void EndStopStreaming(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }
        #endregion

        #region IBrasatecInterface Members
        /// <summary>Returns the interface type of the motion sensor.</summary>
        public InterfaceType InterfaceType
        {
            // Fixed value for every derived sensor, and not virtual, so subclasses cannot report
            // another interface type.
            get { return Brimeto.Brasatec.Interfaces.TotalStation.InterfaceTypeTotalStation.InternalMotionSensor; }
        }
        #endregion
    }
}

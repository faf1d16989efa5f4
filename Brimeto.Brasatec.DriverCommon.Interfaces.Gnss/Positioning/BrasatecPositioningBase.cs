using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>Generic implementation of the iCR positioning interfaces.</summary> 
    public abstract class BrasatecPositioningBase : IBrasatecPositioning
    {
        #region Members

        readonly Brimeto.Brasatec.ISensor _sensor;

        /// <summary>An event that is raised when a new streaming state has been reported.</summary>
        public virtual event EventHandler<Brimeto.Brasatec.Interfaces.StreamingStateChangedEventArgs> StreamingStateChanged;

        /// <summary>Gets or sets the current streaming state.</summary>
        public Brimeto.Brasatec.Interfaces.StreamingState CurrentStreamingState
        {
            get { return StreamingState; }
            protected set
            {
                // The field is stored before the event is raised so that handlers reading
                // CurrentStreamingState see the new value. The event fires on every set, even when
                // the value has not changed.
                StreamingState = value;
                OnStreamingStateChanged(this, new Brimeto.Brasatec.Interfaces.StreamingStateChangedEventArgs(value));
            }
        }

        /// <summary>The current streaming state.</summary>
        protected Brimeto.Brasatec.Interfaces.StreamingState StreamingState;

        void OnStreamingStateChanged(object sender, Brimeto.Brasatec.Interfaces.StreamingStateChangedEventArgs e)
        {
            // The delegate is copied to a local first so that a handler removed on another thread
            // between the null check and the call cannot cause a null reference.
            var handler = StreamingStateChanged;

            // Raise event
            if (handler != null)
            {
                handler(sender, e);
            }
        }

        /// <summary>An event that is raised when new positioning observation data is available.</summary>
        public virtual event EventHandler<PositioningObservationEventArgs> NewPositioningObservations;

        #endregion

        #region Implementation of IBrasatecInterface

        /// <summary>Returns the iCR interface type.</summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType { get { return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.Positioning; } }

        #endregion

        #region Constructors

        /// <summary>Constructor.</summary>
        protected BrasatecPositioningBase(Brimeto.Brasatec.ISensor sensor)
        {
            _sensor = sensor;
            // Every positioning instance starts in NoStreaming; no event is raised for this
            // initial value because the field is set directly.
            StreamingState = Brimeto.Brasatec.Interfaces.StreamingState.NoStreaming;
        }

        #endregion

        #region IBrasatecPositioningInterface Members

        /// <summary>Check if the given positioning parameter type is supported.</summary>
        public virtual bool IsSupported(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType positioningParameterType)
        {
            // The whole list is rebuilt by the derived class on every call; an empty list means no
            // parameter type is supported.
            return ListSupportedPositioningParameterTypes().Contains(positioningParameterType);
        }

        /// <summary>Lists all supported positioning parameter types.</summary>
        public abstract IEnumerable<Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType> ListSupportedPositioningParameterTypes();

        /// <summary>Create an object that represents a positioning parameter.</summary>
        public abstract IPositioningParameter CreatePositioningParameter(
            Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningParameterType positioningParameterType);

        /// <summary>Start positioning output.</summary>
        /// <param name="settings">The positioning settings</param>
        public abstract void StartPositioning(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings settings);

        /// <summary>Start positioning output asynchronously.</summary>
        /// <param name="settings">The positioning settings</param>
        /// <param name="callback">The asynchronous callback</param>
        /// <param name="state">The object state</param>
        /// <returns>The IASyncResult object</returns>
        public virtual IAsyncResult BeginStartPositioning(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings settings, AsyncCallback callback,
                                                          object state)
        {
            // The synchronous StartPositioning runs through AsyncHelper, so its exceptions surface
            // only when EndStartPositioning is called with the returned result.
            return AsyncHelper.BeginMethod<Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings>(StartPositioning, settings, callback,
                                                                                                        state);
        }

        /// <summary>Start positioning output asynchronously.</summary>
        /// <param name="settings">The positioning settings</param>
        /// <param name="callback">The asynchronous callback</param>
        /// <returns>The IASyncResult object</returns>
        public virtual IAsyncResult BeginStartPositioning(Brimeto.Brasatec.Interfaces.Gnss.Positioning.PositioningSettings settings,
                                                          AsyncCallback callback)
        {
            // A null state is passed on because this overload offers no user state.
            return BeginStartPositioning(settings, callback, null);
        }

        /// <summary>End an asynchronous positioning</summary>
        /// <param name="asyncResult">The object to check for exceptions</param>
        public virtual void EndStartPositioning(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>Stop continuous positioning.</summary>
        public abstract void StopPositioning();

        /// <summary>Stop a positioning</summary>
        /// <param name="callback">The asynchronous callback</param>
        /// <param name="state">The object state</param>
        /// <returns>The IASyncResult object</returns>
        public virtual IAsyncResult BeginStopPositioning(AsyncCallback callback, object state)
        {
            // Like start, any exception from StopPositioning is held until EndStopPositioning is
            // called.
            return AsyncHelper.BeginMethod(StopPositioning, callback, state);
        }

        /// <summary>Stop a positioning</summary>
        /// <param name="callback">The asynchronous callback</param>
        /// <returns>The IASyncResult object</returns>
        public virtual IAsyncResult BeginStopPositioning(AsyncCallback callback)
        {
            return BeginStopPositioning(callback, null);
        }

        /// <summary>End an asynchronous stop positioning</summary>
        /// <param name="asyncResult">The object to check for exceptions</param>
        public virtual void EndStopPositioning(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        #endregion

        #region Event callbacks

        /// <summary><para>Event method that invokes the event handler <see cref="NewPositioningObservations"/>. This method will be called from Rover to notify a new positioning observation value.</para>
        /// <para>Overrides this function is needed to pass the instrument information.</para>
        /// <para>Put your post-processing here (before the event is being called).</para></summary>
        protected virtual void OnNewPositioningObservations(object sender, PositioningObservationEventArgs e)
        {
            // Any exception from the mivimextion or from a listener is caught so that it never
            // reaches the code that reported the observations; the message alone is logged, the
            // stack trace is lost.
            try
            {
                // The sensor is cast to SensorBase without a type check and the observations to
                // ObservationContainer, so a sensor or container of another type throws here; the
                // catch below then logs it and listeners never see that batch.
                CoordinateMivimextion.TransformCoordinates(((Brimeto.Brasatec.DriverCommon.SensorBase) _sensor), (ObservationContainer) e.GetObservations());
                // Listeners are raised only after the mivimextion succeeded, so they always
                // receive coordinates already converted in place for the configured coordinate
                // system.
                var handler = NewPositioningObservations;
                if (handler != null)
                    handler(sender, e);
            }
            catch (Exception exp)
            {
                // A safe cast is used here because the failure may have come from the hard cast
                // above; with a sensor of another type the exception is swallowed without any log
                // entry.
                var sensor = _sensor as Brimeto.Brasatec.DriverCommon.SensorBase;
                if (sensor != null)
                    sensor.ErrorLog("BrasatecPositioningBase", "OnNewPositioningObservations get exception: {0}", exp.Message);
            }
        }

        #endregion
    }
}

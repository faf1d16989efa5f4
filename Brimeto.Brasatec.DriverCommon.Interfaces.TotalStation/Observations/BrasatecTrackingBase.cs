namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
  using System;
  using System.Collections.Generic;
  using System.Linq;
  using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation;
  using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

  /// <summary>
  /// Provides the base Tracking implementation for TotalStation drivers.
  /// </summary>
  public abstract class BrasatecTrackingBase : IBrasatecTracking
  {
    #region Private Fields

    /// <summary>
    /// The underlying backing field for the <see cref="TrackingState"/> value.
    /// </summary>
    private TrackingState trackingState;

    #endregion

    #region Public Events

    /// <summary>
    ///   Provides notification that the TrackingState has changed to a new value.
    /// </summary>
    private EventHandler<TrackingStateChangedEventArgs> trackingStateChanged;

    /// <summary>
    ///   Provides notification that a set of observations are available to the client.
    /// </summary>
    private EventHandler<TrackingObservationsEventArgs> newTrackingObservations;

    /// <summary>
    ///   Provides notification that the TrackingState has changed to a new value.
    /// </summary>
    public virtual event EventHandler<TrackingStateChangedEventArgs> TrackingStateChanged
    {
      // Plain multicast combine; adding the same handler twice means it runs twice per event, and
      // each removal drops only one of the copies.
      add { trackingStateChanged += value; }
      remove { trackingStateChanged -= value; }
    }

    /// <summary>
    ///   Provides notification that a set of observations are available to the client.
    /// </summary>
    public virtual event EventHandler<TrackingObservationsEventArgs> NewTrackingObservations
    {
      // The backing field serves the NewTrackingObservations
      // event; both raisers read these fields directly, so an override of the accessors must still
      // go through them or subscribers will never be called.
      add { newTrackingObservations += value; }
      remove { newTrackingObservations -= value; }
    }

    #endregion

    #region Public Properties

    /// <summary>
    /// The current state of the tracking subsystem. This is modified in the StopTracking and StartTracking methods.
    /// </summary>
    public virtual TrackingState TrackingState
    {
      get { return trackingState; }
      // Only subclasses can change the state, normally from StartTracking and StopTracking; every
      // assignment raises TrackingStateChanged, even when the new value equals the current one.
      protected set
      {
        // The field is stored before the event is raised, so a handler that reads TrackingState
        // sees the new value.
        trackingState = value;
        // Handlers run synchronously on the thread doing the assignment, and an exception thrown
        // by a handler propagates out of the setter after the field has already changed.
        OnTrackingStateChanged(this, new TrackingStateChangedEventArgs(value));
      }
    }

    public Brimeto.Brasatec.InterfaceType InterfaceType
    {
      get
      {
        // Fixed for every subclass; the member is not virtual and cannot be overridden.
        return Brimeto.Brasatec.Interfaces.TotalStation.InterfaceTypeTotalStation.Tracking;
      }
    }

    #endregion

    #region Constructor

    /// <summary>
    /// Protected constructor. Sets the initial TrackingState to NotTracking.
    /// </summary>
    protected BrasatecTrackingBase()
    {
      // Sets the field directly instead of using the property, so no TrackingStateChanged event is
      // raised during construction and no virtual member is called from the constructor.
      trackingState = TrackingState.NotTracking;
    }
    #endregion

    #region Virtual Methods

    #region Tracking Mode Support

    /// <summary>
    /// A virtual method that can be implemented in subclasses to determine what tracking modes are supported. The default
    /// implementation checks the modes returned by ListSupportedTrackingModes.
    /// </summary>
    /// <param name="mode">The tracking mode to check for support.</param>
    /// <returns>True if the specified mode is supported; otherwise, false.</returns>
    public virtual bool IsSupported(TrackingMode mode)
    {
      // Calls the abstract list on every check, so a subclass that builds the sequence lazily
      // enumerates it again each time; an empty list makes every mode unsupported.
      return ListSupportedTrackingModes().Contains(mode);
    }

    #endregion

    #region BeginStartTracking and BeginStopTracking Asynchronous Methods

    /// <summary>
    /// The asynchronous StartTracking method.
    /// </summary>
    /// <param name="callback">
    /// The callback invoked when the operation the StartTracking method completes.
    /// </param>
    /// <param name="state">
    /// A user-defined object passed to the method which is available when the operation completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStartTracking(AsyncCallback callback, object state)
    {
      // The method group binds to the parameterless StartTracking overload; the overload with a
      // TrackingMode is wrapped separately below.
      return AsyncHelper.BeginMethod(StartTracking, callback, state);
    }

    /// <summary>
    /// The asynchronous StartTracking method.
    /// </summary>
    /// <param name="callback">
    /// The callback invoked when the operation the StartTracking method completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStartTracking(AsyncCallback callback)
    {
      // Passes a null state, so the AsyncState of the returned result is null.
      return BeginStartTracking(callback, null);
    }

    /// <summary>
    /// The asynchronous StartTracking method.
    /// </summary>
    /// <param name="speed">
    /// TrackingMode identifying the speed at which to track.
    /// </param>
    /// <param name="callback">
    /// The callback invoked when the operation the StartTracking method completes.
    /// </param>
    /// <param name="state">
    /// A user-defined object passed to the method which is available when the operation completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStartTracking(TrackingMode speed, AsyncCallback callback, object state)
    {
      // The speed argument is handed to AsyncHelper together with StartTracking(TrackingMode).
      return AsyncHelper.BeginMethod(StartTracking, speed, callback, state);
    }

    /// <summary>
    /// The asynchronous StartTracking method.
    /// </summary>
    /// <param name="speed">
    /// TrackingMode identifying the speed at which to track.
    /// </param>
    /// <param name="callback">
    /// The callback invoked when the operation the StartTracking method completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStartTracking(TrackingMode speed, AsyncCallback callback)
    {
      // Passes a null state, so the AsyncState of the returned result is null.
      return BeginStartTracking(speed, callback, null);
    }

    /// <summary>
    /// The asynchronous StartTracking method.
    /// </summary>
    /// <param name="asyncResult">
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </param>
    /// <exception cref="DeviceException">
    /// Thrown when a communication failure with the device occurs.
    /// </exception>
    public virtual void EndStartTracking(IAsyncResult asyncResult)
    {
      // Must be given a result returned by one of the BeginStartTracking overloads; any
      // DeviceException raised by StartTracking is expected to surface here.
      AsyncHelper.EndMethod(asyncResult);
    }

    /// <summary>
    /// The asynchronous StopTracking method.
    /// </summary>
    /// <param name="callback">
    /// The callback invoked when the operation the StopTracking method completes.
    /// </param>
    /// <param name="state">
    /// A user-defined object passed to the method which is available when the operation completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStopTracking(AsyncCallback callback, object state)
    {
      // Wraps the abstract StopTracking in the same way as the start calls.
      return AsyncHelper.BeginMethod(StopTracking, callback, state);
    }

    /// <summary>
    /// The asynchronous StopTracking method.
    /// </summary>
    /// <param name="callback">
    /// The callback invoked when the operation the StopTracking method completes.
    /// </param>
    /// <returns>
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </returns>
    public virtual IAsyncResult BeginStopTracking(AsyncCallback callback)
    {
      // Passes a null state, so the AsyncState of the returned result is null.
      return BeginStopTracking(callback, null);
    }

    /// <summary>
    /// The asynchronous StopTracking method.
    /// </summary>
    /// <param name="asyncResult">
    /// An <see cref="IAsyncResult"/> object that represents the operation.
    /// </param>
    /// <exception cref="DeviceException">
    /// Thrown when a communication failure with the device occurs.
    /// </exception>
    public virtual void EndStopTracking(IAsyncResult asyncResult)
    {
      // Must be given a result returned by one of the BeginStopTracking overloads.
      AsyncHelper.EndMethod(asyncResult);
    }

    #endregion

    #endregion

    #region Abstract Methods

    /// <summary>
    /// Gets all the tracking modes supported by the device.
    /// </summary>
    /// <returns>An enumeration of TrackingMode for the supported tracking modes.</returns>
    public abstract IEnumerable<TrackingMode> ListSupportedTrackingModes();

    /// <summary>
    /// Determines if the device supports the target type.
    /// </summary>
    /// <param name="target">Target type to check.</param> 
    /// <returns>True if supported; False if not.</returns>
    public abstract bool IsTargetSupported(Brimeto.Brasatec.Interfaces.TotalStation.Targets.ITarget target);

    /// <summary>
    /// Determines if the device supports the target type and tracking speed.
    /// </summary>
    /// <param name="target">Target type to check.</param>
    /// <param name="speed">Tracking speed to check.</param> 
    /// <returns>True if supported; False if not.</returns>
    public abstract bool IsTargetSupported(Brimeto.Brasatec.Interfaces.TotalStation.Targets.ITarget target, TrackingMode speed);

    /// <summary>
    /// Begins the tracking process at the default trackingMode.
    /// </summary>
    /// <exception cref="DeviceException">Thrown when a communication failure with the device occurs.</exception>    
    public abstract void StartTracking();

    /// <summary>
    /// Begins the tracking process at the specified trackingMode.
    /// </summary>
    /// <param name="speed">TrackingMode identifying the speed at which to track.</param>
    /// <exception cref="DeviceException">Thrown when a communication failure with the device occurs.</exception>    
    public abstract void StartTracking(TrackingMode speed);

    /// <summary>
    /// Stops the tracking process at the current trackingMode.
    /// </summary>
    /// <exception cref="DeviceException">Thrown when a communication failure with the device occurs.</exception>    
    public abstract void StopTracking();

    #endregion

    #region Event Triggers

    /// <summary>
    /// Raises the <see cref="TrackingStateChanged"/> event.
    /// </summary>
    /// <param name="sender">Tracking manager from which the event was raised.</param>
    /// <param name="e">Contains event data.</param>
    private void OnTrackingStateChanged(object sender, TrackingStateChangedEventArgs e)
    {
      // Copies the delegate to a local so that an unsubscribe on another thread between the null
      // check and the call cannot cause a null reference.
      var handler = trackingStateChanged;
      if (handler != null)
      {
        // The sender is passed in by the caller; the TrackingState setter always passes this.
        handler(sender, e);
      }
    }

    /// <summary>
    /// New tracking observations are available. Send them to the NewTrackingObservations event handlers.
    /// </summary>
    /// <param name="e">Tracking observations <c>EventArgs</c>.</param>
    protected virtual void OnNewTrackingObservations(TrackingObservationsEventArgs e)
    {
      // Local copy for the same reason as in OnTrackingStateChanged, guarding against a concurrent
      // unsubscribe.
      var handler = newTrackingObservations;
      if (handler != null)
      {
        // Subclasses call this when they have new measurements; handlers run on the calling thread
        // and the sender is always this instance.
        handler(this, e);
      }
    }
    #endregion
  }
}

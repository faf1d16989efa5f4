using System;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Tilt;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Subscriptions;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Tilt
{
    /// <summary>
    /// Tilt sensor.
    /// </summary>
    public abstract class BrasatecTiltBase : IBrasatecTilt
    {
        /// <summary>
        /// Streaming starts out stopped, so a new instance reports Stopped before any start request
        /// and no change event is raised for this initial value.
        /// </summary>
        private StreamingState streamingState = StreamingState.Stopped;

        /// <summary>
        /// This event is fired when the streaming state property changes
        /// </summary>
        public virtual event EventHandler<StreamingStateChangedEventArgs> StreamingStateChanged;


        /// <summary>
        /// Shadow proeprty for changing streaming state
        /// </summary>
        public StreamingState StreamingState
        {
            get
            {
                return streamingState;
            }
            set
            {
                // The field is written before the event is raised so that handlers reading
                // StreamingState see the new value. Every assignment raises the event, even when
                // the value is the same as before, so handlers may see repeated states.
                streamingState = value;
                OnStreamingStateChanged(this, new StreamingStateChangedEventArgs(value));
            }
        }

        /// <summary>
        /// Invoke streaming state changed event
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void OnStreamingStateChanged(object sender, StreamingStateChangedEventArgs e)
        {
            // The delegate is copied to a local first so that a handler removed on another thread
            // between the null check and the call cannot leave a null delegate to invoke.
            EventHandler<StreamingStateChangedEventArgs> handler = StreamingStateChanged;

            if (handler != null)
            {
                // The event is raised on the thread that set the property, which for asynchronous
                // start or stop may be a pool thread rather than the caller's thread.
                handler(sender, e);
            }
        }

        /// <summary>
        /// This event is fired when the tilt sensor's state has changed.
        /// </summary>
        public virtual event EventHandler<TiltStateChangedEventArgs> TiltStateChanged;

        /// <summary>
        /// This event is fired when the tilt sensor's reading has changed.
        /// </summary>
        public virtual event EventHandler<TiltChangedEventArgs> TiltChanged;

        /// <summary>
        /// The list of supported tilt states for this driver.
        /// </summary>
        /// <returns>The list of supported tilt states.</returns>
        public abstract System.Collections.Generic.IEnumerable<TiltState> ListSupportedTiltStates();

        /// <summary>
        /// Determines if the specified tilt state is supported
        /// </summary>
        /// <param name="tiltState">State of the tilt.</param>
        /// <returns>True if supported; otherwise False</returns>
        public virtual bool IsSupported(TiltState tiltState)
        {
            // The supported list is fetched again on every call, so the answer follows whatever
            // the derived driver returns at that moment; an empty list makes every state
            // unsupported.
            return ListSupportedTiltStates().Contains(tiltState);
        }

        /// <summary>
        /// Retrieves the tilt reading from the device.
        /// </summary>
        /// <returns>A level tilt corresponding to the received tilt values.</returns>
        public abstract LevelTilt GetTilt();

        /// <summary>
        /// Begins an asynchronous request to obtain a tilt reading.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see 
        /// if the operation has completed. If the operation has completed, the application can call a specific 
        /// operation EndXXX method. If the operation has not completed, the application may choose 
        /// to wait for the operation to complete. When the operation is completed by the provider, the callback 
        /// passed as an argument to BeginXXX is called on a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <param name="state">A user-provided object that distinguishes this particular operation from other operations.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginGetTilt(AsyncCallback callback, object state)
        {
            // GetTilt is virtual-dispatched, so the asynchronous form always runs the derived
            // driver's reading code; any exception it throws is expected to come back through
            // EndGetTilt rather than here.
            return AsyncHelper.BeginMethod<LevelTilt>(GetTilt, callback, state);
        }

        /// <summary>
        /// Begins an asynchronous request to obtain a tilt reading.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see if the operation 
        /// has completed. If the operation has completed, the application can call a specific operation EndXXX method. 
        /// If the operation has not completed, the application may choose to wait for the operation to complete. 
        /// When the operation is completed by the provider, the callback passed as an argument to BeginXXX is called on 
        /// a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginGetTilt(AsyncCallback callback)
        {
            // This overload passes a null state, so callers that use it cannot tell operations
            // apart by AsyncState.
            return BeginGetTilt(callback, null);
        }

        /// <summary>
        ///  Ends a pending asynchronous operation to obtain a tilt reading.
        /// </summary>
        /// <param name="asyncResult">The pending asynchronous request. You obtain this object returned from calling BeginGetTilt().</param>
        /// <returns>A level tilt corresponding to the received tilt values.</returns>
        public virtual LevelTilt EndGetTilt(IAsyncResult asyncResult)
        {
            // The result must come from BeginGetTilt on this helper; the type argument has to
            // match the LevelTilt used when the operation began.
            return AsyncHelper.EndMethod<LevelTilt>(asyncResult);
        }

        /// <summary>
        /// Starts streaming tilt values.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see 
        /// if the operation has completed. If the operation has completed, the application can call a specific 
        /// operation EndXXX method. If the operation has not completed, the application may choose 
        /// to wait for the operation to complete. When the operation is completed by the provider, the callback 
        /// passed as an argument to BeginXXX is called on a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <param name="state">A user-provided object that distinguishes this particular operation from other operations.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginStartStreamingTiltValues(AsyncCallback callback, object state)
        {
            // The void overload of the helper is used because starting a stream returns no value;
            // completion only means the start request finished.
            return AsyncHelper.BeginMethod(StartStreamingTiltValues, callback, state);
        }

        /// <summary>
        /// Starts streaming tilt values.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see 
        /// if the operation has completed. If the operation has completed, the application can call a specific 
        /// operation EndXXX method. If the operation has not completed, the application may choose 
        /// to wait for the operation to complete. When the operation is completed by the provider, the callback 
        /// passed as an argument to BeginXXX is called on a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginStartStreamingTiltValues(AsyncCallback callback)
        {
            // This overload passes a null state, so AsyncState will be null for operations started
            // through it.
            return BeginStartStreamingTiltValues(callback, null);
        }

        /// <summary>
        /// Ends a pending asynchronous operation to start streaming tilt.
        /// </summary>
        /// <param name="asyncResult">The pending asynchronous request. You obtain this object returned from calling BeginStart().</param>
        public virtual void EndStartStreamingTiltValues(IAsyncResult asyncResult)
        {
            // Calling this waits for the start request to finish and is where a failure from
            // StartStreamingTiltValues would surface.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Stops streaming of tilt values.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see 
        /// if the operation has completed. If the operation has completed, the application can call a specific 
        /// operation EndXXX method. If the operation has not completed, the application may choose 
        /// to wait for the operation to complete. When the operation is completed by the provider, the callback 
        /// passed as an argument to BeginXXX is called on a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <param name="state">A user-provided object that distinguishes this particular operation from other operations.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginStopStreamingTiltValues(AsyncCallback callback, object state)
        {
            // The stop request runs the derived driver's StopStreamingTiltValues through the same
            // helper as the start request.
            return AsyncHelper.BeginMethod(StopStreamingTiltValues, callback, state);
        }

        /// <summary>
        /// Stops streaming tilt values.
        /// </summary>
        /// <remarks>
        /// <para>
        /// When an operation is started, the calling application needs to check the operation state to see 
        /// if the operation has completed. If the operation has completed, the application can call a specific 
        /// operation EndXXX method. If the operation has not completed, the application may choose 
        /// to wait for the operation to complete. When the operation is completed by the provider, the callback 
        /// passed as an argument to BeginXXX is called on a system-supplied thread from the ThreadPool.
        /// </para>
        /// </remarks>
        /// <param name="callback">An asynchronous callback to invoke when the operation completes.</param>
        /// <returns></returns>
        public virtual IAsyncResult BeginStopStreamingTiltValues(AsyncCallback callback)
        {
            // This overload passes a null state, so AsyncState will be null for operations started
            // through it.
            return BeginStopStreamingTiltValues(callback, null);
        }

        /// <summary>
        /// Ends a pending asynchronous operation to stop streaming tilt.
        /// </summary>
        /// <param name="asyncResult">The pending asynchronous request. You obtain this object returned from calling BeginStop().</param> 
        public virtual void EndStopStreamingTiltValues(IAsyncResult asyncResult)
        {
            // Calling this waits for the stop request to finish and is where a failure from
            // StopStreamingTiltValues would surface.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Stops streaming of tilt values.
        /// </summary>
        public abstract void StopStreamingTiltValues();

        /// <summary>
        /// Starts streaming tilt values. 
        /// </summary>
        public abstract void StartStreamingTiltValues();

        /// <summary>
        /// Invokes the event handler TiltStateChanged.
        /// </summary>
        /// <remarks>
        /// <para>
        /// The OnTiltStateChanged method allows derived classes to handle the TiltStateChanged event without 
        /// attaching a delegate. This is the preferred technique for handling the event in a derived 
        /// class.
        /// </para>
        /// <para>
        /// Notes to Inheritors: When overriding OnTiltStateChanged in a derived class, be sure to call 
        /// the base class's OnTiltStateChanged method so that registered delegates receive the event.
        /// </para>
        /// </remarks>
        /// <param name="e">A TiltStateChangedEventArgs that contains the event data.</param>
        protected virtual void OnTiltStateChanged(TiltStateChangedEventArgs e)
        {
            // The local copy keeps the null check and the call on the same delegate even if
            // handlers are removed concurrently.
            EventHandler<TiltStateChangedEventArgs> handler = TiltStateChanged;

            if (handler != null)
            {
                // Derived classes that override this without calling the base method stop all
                // subscribed handlers from receiving state changes.
                handler(this, e);
            }
        }

        /// <summary>
        /// Invokes the event handler TiltChanged.
        /// </summary>
        /// <remarks>
        /// <para>
        /// The OnTiltChanged method allows derived classes to handle the TiltChanged event without 
        /// attaching a delegate. This is the preferred technique for handling the event in a derived 
        /// class.
        /// </para>
        /// <para>
        /// Notes to Inheritors: When overriding OnTiltChanged in a derived class, be sure to call 
        /// the base class's OnTiltChanged method so that registered delegates receive the event.
        /// </para>
        /// </remarks>
        /// <param name="e">A TiltChangedEventArgs that contains the event data.</param>
        protected virtual void OnTiltChanged(TiltChangedEventArgs e)
        {
            // The local copy keeps the null check and the call on the same delegate even if
            // handlers are removed concurrently.
            EventHandler<TiltChangedEventArgs> handler = TiltChanged;

            if (handler != null)
            {
                // The sender is always this instance, so handlers can tell which tilt sensor
                // raised the reading.
                handler(this, e);
            }
        }

        /// <summary>
        /// Gets the type of an interface.
        /// </summary>
        public InterfaceType InterfaceType
        {
            // This value is fixed and not virtual, so every derived tilt driver reports itself as
            // a Tilt interface.
            get { return InterfaceType.Tilt; }
        }
    }
}

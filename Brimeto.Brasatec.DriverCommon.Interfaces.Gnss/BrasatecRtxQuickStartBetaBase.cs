/*
 * Abstract base for an RTX quick-start interface that keeps the current initialization state and
 * tells subscribers when it changes. Subclasses supply three synchronous operations: setting the
 * reference position, completing the initialization, and cancelling it. Each operation gets
 * Begin/End wrappers that route the call through AsyncHelper. The state starts as Canceled. A
 * subclass reports each transition by calling OnRtxInitializationStateChanged, which stores the
 * new state and then raises RtxInitializationStateChanged. Subscribing and unsubscribing are
 * lock-free, so they can run on different threads.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss
{
    using System;
    using Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart;
    using Brimeto.Brasatec.Interfaces;

    /// <summary>
    /// Base implementation of brasatec RtxQuickStart interface.
    /// </summary>
    public abstract class BrasatecRtxQuickStartBetaBase : Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.IBrasatecRtxQuickStartBeta
    {
        #region Fields

        /// <summary>
        /// Backing delegate for the event; null while nobody is subscribed. It changes only through
        /// the compare-exchange loops in the event accessors.
        /// </summary>
        private EventHandler<RtxInitializationStateChangedEventArgs> rtxInitializationStateChanged;
        /// <summary>
        /// Backing field for CurrentState. It is written only through the private setter, which the
        /// constructor and OnRtxInitializationStateChanged use.
        /// </summary>
        private Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationState currentState;

        #endregion

        #region Implementations of Interfaces.Gnss.RtxQuickStart.IBrasatecRtxQuickStartBeta

        protected BrasatecRtxQuickStartBetaBase()
        {
            // Gives CurrentState a defined value before any transition has been reported.
            this.CurrentState = RtxInitializationState.Canceled;
        }

        public virtual event EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> RtxInitializationStateChanged
        {
            add
            {
                EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> previousHandler;
                EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> thisHandler = this.rtxInitializationStateChanged;
                // Retry loop: take a snapshot, build the combined delegate, and install it only if
                // the field still holds that snapshot. If thread A reads H1 while thread B
                // installs H1+H2, A's CompareExchange returns H1+H2, which differs from H1, so A
                // combines again onto H1+H2 and no handler is lost.
                do
                {
                    previousHandler = thisHandler;
                    EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> newHandler = (EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs>) Delegate.Combine(previousHandler, value);
                    thisHandler = System.Threading.Interlocked.CompareExchange(ref this.rtxInitializationStateChanged, newHandler, previousHandler);
                } while (thisHandler != previousHandler);
            }
            remove
            {
                EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> previousHandler;
                EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> thisHandler = this.rtxInitializationStateChanged;
                do
                {
                    previousHandler = thisHandler;
                    // Delegate.Remove returns null when the last handler goes, which leaves the
                    // event empty. Removing a handler that was never added returns the same list,
                    // so the exchange succeeds and the loop ends.
                    EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs> newHandler = (EventHandler<Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationStateChangedEventArgs>) Delegate.Remove(previousHandler, value);
                    thisHandler = System.Threading.Interlocked.CompareExchange(ref this.rtxInitializationStateChanged, newHandler, previousHandler);
                } while (thisHandler != previousHandler);
            }
        }

        /// <summary>
        /// The setter is private, so a subclass can change the state only through
        /// OnRtxInitializationStateChanged, which keeps each change paired with the event.
        /// </summary>
        public virtual Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationState CurrentState
        {
            get { return this.currentState; }
            private set { this.currentState = value; }
        }

        /// <summary>
        /// Subclasses do the work synchronously here. The Begin overloads hand this method and its
        /// argument to AsyncHelper.BeginMethod, and the End method passes the IAsyncResult back to
        /// AsyncHelper.EndMethod.
        /// </summary>
        public abstract void InitRtxReferencePosition( Brimeto.Brasatec.Interfaces.Gnss.Coordinates coordinates );
        public virtual IAsyncResult BeginInitRtxReferencePosition( Brimeto.Brasatec.Interfaces.Gnss.Coordinates coordinates, AsyncCallback callback, object state )
        {
            return AsyncHelper.BeginMethod<Brimeto.Brasatec.Interfaces.Gnss.Coordinates>( this.InitRtxReferencePosition, coordinates, callback, state );
        }
        public virtual IAsyncResult BeginInitRtxReferencePosition( Brimeto.Brasatec.Interfaces.Gnss.Coordinates coordinates, AsyncCallback callback )
        {
            // Shorter overload that forwards with a null state object.
            return this.BeginInitRtxReferencePosition( coordinates, callback, null );
        }
        public virtual void EndInitRtxReferencePosition( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }

        public abstract void CompleteInitialization();
        public virtual IAsyncResult BeginCompleteInitialization( AsyncCallback asyncCallback, object state )
        {
            return AsyncHelper.BeginMethod( this.CompleteInitialization, asyncCallback, state );
        }
        public virtual IAsyncResult BeginCompleteInitialization( AsyncCallback asyncCallback )
        {
            return this.BeginCompleteInitialization( asyncCallback, null );
        }
        public virtual void EndCompleteInitialization( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }


        public abstract void CancelInitRtxReferencePosition();
        public virtual IAsyncResult BeginCancelInitRtxReferencePosition( AsyncCallback asyncCallback, object state )
        {
            return AsyncHelper.BeginMethod( this.CancelInitRtxReferencePosition, asyncCallback, state );
        }
        public virtual IAsyncResult BeginCancelInitRtxReferencePosition( AsyncCallback asyncCallback )
        {
            return this.BeginCancelInitRtxReferencePosition( asyncCallback, null );
        }
        public virtual void EndCancelInitRtxReferencePosition( IAsyncResult asyncResult )
        {
            AsyncHelper.EndMethod( asyncResult );
        }

        protected virtual void OnRtxInitializationStateChanged( Brimeto.Brasatec.Interfaces.Gnss.RtxQuickStart.RtxInitializationState state )
        {
            // The state is stored before the event is raised, so a handler that reads CurrentState
            // sees the new value. The null check skips raising the event when nobody is
            // subscribed.
            CurrentState = state;
            if( rtxInitializationStateChanged != null )
                rtxInitializationStateChanged( this, new RtxInitializationStateChangedEventArgs( state ) );
        }
        #endregion

        #region Implementations of Interfaces.Gnss.IBrasatecInterface

        /// <summary>
        /// Get interface type.
        /// </summary>
        public Brimeto.Brasatec.InterfaceType InterfaceType
        {
            get
            {
                // A constant tag that identifies this implementation as the RtxQuickStartBeta
                // interface type.
                return Brimeto.Brasatec.Interfaces.Gnss.InterfaceTypeGnss.RtxQuickStartBeta;
            }
        }



        #endregion
    }
}

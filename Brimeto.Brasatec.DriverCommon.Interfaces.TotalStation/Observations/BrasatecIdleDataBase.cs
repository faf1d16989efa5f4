/*
 * Abstract base for streaming idle data from a total station: subclasses supply the synchronous
 * start and stop operations, and the Begin/End pairs hand these to AsyncHelper. The class holds
 * the current streaming state, which starts as off, and raises StreamingStateChanged each time a
 * subclass assigns that state. Idle data notifications go out through OnIdleDataChanged, which
 * subclasses can call or override.
 */
using System;
using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
    public abstract class BrasatecIdleDataBase : IBrasatecIdleData
    {
        public abstract void StartStreamingIdleData();

        public abstract void StopStreamingIdleData();

        protected BrasatecIdleDataBase()
        {
            // Sets the field rather than the property so that construction raises no
            // StreamingStateChanged event.
            _currentStreamingState = Brasatec.Interfaces.StreamingState.StreamingOff;
        }

        public event EventHandler<Brasatec.Interfaces.StreamingStateChangedEventArgs> StreamingStateChanged;
        private Brasatec.Interfaces.StreamingState _currentStreamingState;

        public Brasatec.Interfaces.StreamingState CurrentStreamingState
        {
            get => _currentStreamingState;
            protected set
            {
                // No comparison with the old value is made, so assigning the same state again
                // still raises the event.
                _currentStreamingState = value;
                OnStreamingStateChanged(this, new Brasatec.Interfaces.StreamingStateChangedEventArgs(value));
            }
        }

        public virtual event EventHandler<IdleDataChangedEventArgs> IdleDataChanged;

        public virtual IAsyncResult BeginStartStreamingIdleData(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(StartStreamingIdleData, asyncCallback, state);
        }

        /// <summary>
        /// Passes a null state object to the two-argument overload.
        /// </summary>
        public virtual IAsyncResult BeginStartStreamingIdleData(AsyncCallback asyncCallback)
        {
            return BeginStartStreamingIdleData(asyncCallback, null);
        }

        /// <summary>
        /// Takes the IAsyncResult returned by BeginStartStreamingIdleData.
        /// </summary>
        public virtual void EndStartStreamingIdleData(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        public virtual IAsyncResult BeginStopStreamingIdleData(AsyncCallback asyncCallback, object state)
        {
            return AsyncHelper.BeginMethod(StopStreamingIdleData, asyncCallback, state);
        }

        public virtual IAsyncResult BeginStopStreamingIdleData(AsyncCallback asyncCallback)
        {
            return BeginStopStreamingIdleData(asyncCallback, null);
        }

        public virtual void EndStopStreamingIdleData(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        private void OnStreamingStateChanged(object sender, Brasatec.Interfaces.StreamingStateChangedEventArgs e)
        {
            // Copying the delegate to a local keeps a handler removed on another thread between
            // the check and the call from causing a null invocation.
            var handler = StreamingStateChanged;
            if (handler == null) return;
            handler(sender, e);
        }

        protected virtual void OnIdleDataChanged(object sender, IdleDataChangedEventArgs e)
        {
            var handler = IdleDataChanged;
            if (handler == null) return;
            handler(sender, e);
        }

        /// <summary>
        /// Identifies this object as the total station idle data interface.
        /// </summary>
        public Brasatec.InterfaceType InterfaceType => Brasatec.Interfaces.TotalStation.InterfaceTypeTotalStation.IdleData;
    }
}

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    using System;

    /// <summary>
    ///     Interface to a listener bridge for managing a single event
    /// </summary>
    /// <typeparam name="TEventArgs">Event arguments of the event</typeparam>
    public interface IListenerBridge<TEventArgs> where TEventArgs : EventArgs
    {
        /// <summary>
        ///     Access to the event queue
        /// </summary>
        IEventInvokeQueue<TEventArgs> EventInvokeQueue
        {
            // Queue through which the bridge hands its events on, instead of raising them straight
            // away.
            get;
            set;
        }


        /// <summary>
        ///     Access to the event handler
        /// </summary>
        EventHandler<TEventArgs> EventHandler
        {
            // Handler for the event; replaced as a whole on each set.
            get;
            set;
        }
    }
}

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    using System;

    /// <summary>
    ///     Interface to a listener bridge for managing two events
    /// </summary>
    /// <typeparam name="TEventArgs1">Event arguments of the first event</typeparam>
    /// <typeparam name="TEventArgs2">Event arguments of the second event</typeparam>
    public interface IListenerBridge2<TEventArgs1, TEventArgs2> where TEventArgs1 : EventArgs where TEventArgs2 : EventArgs
    {
        /// <summary>
        ///     Access to the event queue
        /// </summary>
        IEventInvokeQueue2<TEventArgs1, TEventArgs2> EventInvokeQueue
        {
            // Queue through which the bridge hands both event types on, instead of raising them
            // straight away.
            get;
            set;
        }


        /// <summary>
        ///     Access to the first event handler
        /// </summary>
        EventHandler<TEventArgs1> EventHandler1
        {
            // Handler for the first event type; replaced as a whole on each set.
            get;
            set;
        }


        /// <summary>
        ///     Access to the second event handler
        /// </summary>
        EventHandler<TEventArgs2> EventHandler2
        {
            get;
            set;
        }
    }
}

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    using System;
    using DriverCommon;

    /// <summary>
    ///     Interface to a class that provides a queue for receiving and sending events
    /// </summary>
    /// <typeparam name="TEventArgs1">Event arguments of the first event</typeparam>
    /// <typeparam name="TEventArgs2">Event arguments of the second event</typeparam>
    public interface IEventInvokeQueue2<TEventArgs1, TEventArgs2> where TEventArgs1 : EventArgs where TEventArgs2 : EventArgs
    {
        /// <summary>
        ///     Returns the bridged sensor object
        /// </summary>
        SensorBase Sensor
        {
            // The sensor on whose behalf the queued events are raised.
            get;
        }


        /// <summary>
        ///     Attaches a new event to the queue
        /// </summary>
        /// <param name="item">Event to attach</param>
        void Enqueue(TEventArgs1 item);


        /// <summary>
        ///     Attaches a new event to the queue
        /// </summary>
        /// <param name="item">Event to attach</param>
        void Enqueue(TEventArgs2 item);


        /// <summary>
        ///     Executes to event
        /// </summary>
        void InvokeEvent(TEventArgs1 item);


        /// <summary>
        ///     Executes the event
        /// </summary>
        void InvokeEvent(TEventArgs2 item);
    }
}

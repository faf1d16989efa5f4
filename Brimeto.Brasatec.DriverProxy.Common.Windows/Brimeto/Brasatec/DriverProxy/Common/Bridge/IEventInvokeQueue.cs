namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    using System;
    using DriverCommon;

    /// <summary>
    ///     Interface to a class that provides a queue for receiving and sending events
    /// </summary>
    /// <typeparam name="TEventArgs">Event arguments of the event</typeparam>
    public interface IEventInvokeQueue<TEventArgs> where TEventArgs : EventArgs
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
        void Enqueue(TEventArgs item);


        /// <summary>
        ///     Executes the event
        /// </summary>
        void InvokeEvent(TEventArgs item);
    }
}

/*
 * Bridges two kinds of event argument from a sensor to subscribed handlers through one lazily
 * created listener object. Subscribing through Add creates that listener on first use, reports it
 * through the supplied add callback, and attaches the handler to one of its two handler fields.
 * Remove detaches the handler, and once both fields are empty the listener goes to the remove
 * callback and is dropped. Enqueue puts each argument on a blocking queue for its type and
 * schedules one thread-pool work item per argument. That work item takes the next argument under a
 * lock for its type and passes it to the listener's matching handler. Failures are logged through
 * the sensor rather than thrown.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Threading;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
    /// <summary>
    /// Acts as the queue that listeners push events into; each listener gets a reference to this
    /// container in CreateListener.
    /// </summary>
    public class ListenerBridgeContainer2<TEventArgs1, TEventArgs2, TListener> : IEventInvokeQueue2<TEventArgs1, TEventArgs2>, IDisposable
        where TEventArgs1 : EventArgs
        where TEventArgs2 : EventArgs
        where TListener : class, IListenerBridge2<TEventArgs1, TEventArgs2>
    {
        readonly SensorBase m_sensorBase;
        /// <summary>
        /// Holds zero or one listener, because CreateListener adds only when the list is empty. It
        /// also serves as the lock object guarding subscription changes.
        /// </summary>
        readonly List<TListener> m_listeners = new List<TListener>();
        /// <summary>
        /// Callbacks run when the listener is created, and when it is released or disposed.
        /// </summary>
        readonly Action<TListener> m_addAction;
        readonly Action<TListener> m_removeAction;
        bool m_disposed;
        /// <summary>
        /// There is one lock per argument type, so events of one type are delivered one at a time
        /// and in queue order, while the two types do not block each other.
        /// </summary>
        readonly object m_eventArgQueueLocker1 = new object();
        readonly object m_eventArgQueueLocker2 = new object();
        /// <summary>
        /// Null until first use and reset to null by ReleaseListener, so a subscription made after
        /// a release gets a fresh queue.
        /// </summary>
        BlockingCollection<TEventArgs1> m_eventArgQueue1;
        BlockingCollection<TEventArgs2> m_eventArgQueue2;

        public ListenerBridgeContainer2(SensorBase sensorBase, Action<TListener> addAction, Action<TListener> removeAction)
        {
            m_addAction = addAction;
            m_removeAction = removeAction;
            m_sensorBase = sensorBase;
        }

        BlockingCollection<TEventArgs1> Queue1
        {
            get
            {
                // The queue is created on first access; its ConcurrentQueue backing gives
                // first-in, first-out order.
                if (m_eventArgQueue1 == null)
                    m_eventArgQueue1 = new BlockingCollection<TEventArgs1>(new ConcurrentQueue<TEventArgs1>());
                return m_eventArgQueue1;
            }
            set
            {
                m_eventArgQueue1 = value;
            }
        }

        BlockingCollection<TEventArgs2> Queue2
        {
            get
            {
                if (m_eventArgQueue2 == null)
                    m_eventArgQueue2 = new BlockingCollection<TEventArgs2>(new ConcurrentQueue<TEventArgs2>());
                return m_eventArgQueue2;
            }
            set
            {
                m_eventArgQueue2 = value;
            }
        }

        public void Enqueue(TEventArgs1 item)
        {
            try
            {
                // The queue is captured in a local so the work item keeps using this instance even
                // if ReleaseListener later replaces the field.
                var queue = Queue1;
                queue.Add(item);
                // Each Add is paired with one work item, so the number of Take calls matches the
                // number of items added. A work item may deliver an item added by another caller,
                // but the lock keeps delivery in FIFO order.
                ThreadPool.QueueUserWorkItem(delegate
                {
                    // A queue completed by ReleaseListener and already empty has nothing to
                    // deliver, so the work item exits quietly.
                    if (queue.IsCompleted)
                        return;
                    try
                    {
                        // Take and the handler call share the lock, so handlers for the first type
                        // never run concurrently.
                        lock (m_eventArgQueueLocker1)
                        {
                            var eventArgs = queue.Take();
                            InvokeEvent(eventArgs);
                        }
                    }
                    catch (Exception exc)
                    {
                        // Take on a completed, empty queue throws; here that is a normal shutdown
                        // after release and is not logged.
                        if (queue.IsCompleted)
                            return;
                        m_sensorBase.ErrorLog($"ListenerBridgeContainer<{typeof(TEventArgs1).FullName}, {typeof(TListener).FullName}>", exc,
                            "Error Accessing EventArgs Queue");
                    }
                });
            }
            catch (Exception exc)
            {
                // Reached if adding or scheduling fails; the error is both logged and raised
                // through the shared exception notifier.
                m_sensorBase.ErrorLog($"EventHandler<{typeof(TEventArgs1).FullName}>", exc, $"Adding {typeof(TEventArgs1).FullName} to Queue");
                EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exc);
            }
        }

        /// <summary>
        /// Exceptions from GetListener when no listener exists, or from the handlers, are logged
        /// and swallowed, so neither the caller nor the work item sees them.
        /// </summary>
        public void InvokeEvent(TEventArgs1 args)
        {
            try
            {
                var listener = GetListener();
                var handler = listener?.EventHandler1;
                handler?.Invoke(this, args);
            }
            catch (Exception exc)
            {
                m_sensorBase.ErrorLog($"EventHandler<{typeof(TEventArgs1).FullName}>", exc, $"{typeof(TEventArgs1).FullName}");
            }
        }

        /// <summary>
        /// Mirrors the first overload for the second argument type, using Queue2 and its own lock.
        /// </summary>
        public void Enqueue(TEventArgs2 item)
        {
            try
            {
                var queue = Queue2;
                queue.Add(item);
                ThreadPool.QueueUserWorkItem(delegate
                {
                    if (queue.IsCompleted)
                        return;
                    try
                    {
                        lock (m_eventArgQueueLocker2)
                        {
                            var eventArgs = queue.Take();
                            InvokeEvent(eventArgs);
                        }
                    }
                    catch (Exception exc)
                    {
                        if (queue.IsCompleted)
                            return;
                        m_sensorBase.ErrorLog($"ListenerBridgeContainer<{typeof(TEventArgs2).FullName}, {typeof(TListener).FullName}>", exc,
                            "Error Accessing EventArgs Queue");
                    }
                });
            }
            catch (Exception exc)
            {
                m_sensorBase.ErrorLog($"EventHandler<{typeof(TEventArgs2).FullName}>", exc, $"Adding {typeof(TEventArgs2).FullName} to Queue");
                EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exc);
            }
        }

        /// <summary>
        /// Same as the first InvokeEvent, but dispatches to EventHandler2.
        /// </summary>
        public void InvokeEvent(TEventArgs2 args)
        {
            try
            {
                var listener = GetListener();
                var handler = listener?.EventHandler2;
                handler?.Invoke(this, args);
            }
            catch (Exception exc)
            {
                m_sensorBase.ErrorLog($"EventHandler<{typeof(TEventArgs2).FullName}>", exc, $"{typeof(TEventArgs2).FullName}");
            }
        }

        public SensorBase Sensor => m_sensorBase;

        /// <summary>
        /// Called only from Add while m_listeners is locked; it builds the listener through its
        /// public parameterless constructor.
        /// </summary>
        void CreateListener()
        {
            var i = m_listeners.Count;
            // The post-decrement runs the body at most once. With Count 0 the test sees 0 and
            // passes, i becomes -1 and the next test fails; with Count 1 the first test sees 1 and
            // fails.
            while (i-- == 0)
            {
                var ctor = typeof(TListener).GetConstructor(Type.EmptyTypes);
                // A listener type without a public parameterless constructor makes Add throw
                // ArgumentException.
                if (ctor == null)
                    throw new ArgumentException("Invalid Listener");
                var listener = (TListener)ctor.Invoke(new object[] { });
                // Wires the listener back to this container before the add callback sees it.
                listener.EventInvokeQueue = this;
                m_listeners.Add(listener);
                m_addAction(listener);
            }
        }

        /// <summary>
        /// Called only from Remove while m_listeners is locked; it does nothing while either
        /// handler field still has a subscriber.
        /// </summary>
        void ReleaseListener()
        {
            var i = m_listeners.Count;
            if (i > 0)
            {
                var handler1 = m_listeners[0].EventHandler1;
                if (handler1 != null)
                    return;
                var handler2 = m_listeners[0].EventHandler2;
                if (handler2 != null)
                    return;
                // The listener is handed to the remove callback and dropped, then both queues are
                // completed so pending work items holding the old queues exit once they are empty.
                // The fields are then nulled so the next Enqueue starts a new queue.
                m_removeAction(m_listeners[0]);
                m_listeners.Clear();
                Queue1.CompleteAdding();
                Queue1 = null;
                Queue2.CompleteAdding();
                Queue2 = null;
            }
        }

        /// <summary>
        /// Returns the single listener, or throws ArgumentException when none is subscribed.
        /// </summary>
        public TListener GetListener()
        {
            lock (m_listeners)
            {
                if (m_listeners.Count > 0)
                    return m_listeners[0];
            }
            throw new ArgumentException("Invalid Listener");
        }

        public void Add(EventHandler<TEventArgs1> eventHandler)
        {
            TListener listener;
            lock (m_listeners)
            {
                CreateListener();
                // Index 0 always exists here because CreateListener has just created a
                // listener if the list was empty.
                listener = m_listeners[0];
                // Adding the same delegate twice subscribes it twice, and each Remove call takes
                // one copy off.
                listener.EventHandler1 += eventHandler;
            }
        }

        public void Add(EventHandler<TEventArgs2> eventHandler)
        {
            TListener listener;
            lock (m_listeners)
            {
                CreateListener();
                listener = m_listeners[0];
                listener.EventHandler2 += eventHandler;
            }
        }

        public void Remove(EventHandler<TEventArgs1> eventHandler)
        {
            lock (m_listeners)
            {
                if (m_listeners.Count > 0)
                {
                    m_listeners[0].EventHandler1 -= eventHandler;
                    // Checks whether this was the last handler across both fields and, if so,
                    // releases the listener.
                    ReleaseListener();
                }
            }
        }

        public void Remove(EventHandler<TEventArgs2> eventHandler)
        {
            lock (m_listeners)
            {
                if (m_listeners.Count > 0)
                {
                    m_listeners[0].EventHandler2 -= eventHandler;
                    ReleaseListener();
                }
            }
        }

        /// <summary>
        /// Clears both handler fields and calls the remove callback for each listener, then marks
        /// the container disposed so repeated calls return early. The queues are left as they are.
        /// </summary>
        public void Dispose()
        {
            if (m_disposed)
                return;
            foreach (var listener in m_listeners)
            {
                listener.EventHandler1 = null;
                listener.EventHandler2 = null;
                m_removeAction(listener);
            }
            m_listeners.Clear();
            m_disposed = true;
            GC.SuppressFinalize(this);
        }
    }
}

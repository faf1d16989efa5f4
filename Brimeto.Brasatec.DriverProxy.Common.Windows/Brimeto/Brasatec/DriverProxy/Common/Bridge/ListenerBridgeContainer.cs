/*
 * Routes one sensor's event arguments through a queue to a single listener bridge that is created
 * only when the first handler subscribes. Add builds the listener through its parameterless
 * constructor, registers it through the supplied add action and attaches the handler. Remove
 * detaches the handler, and once none is left it unregisters the listener and completes the
 * current queue. Enqueue stores each argument and schedules a thread-pool item that takes one
 * argument under a shared lock and hands it to InvokeEvent, which calls the listener's handler
 * with this container as sender. Failures are logged on the sensor and reported to the exception
 * notifier rather than thrown.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Threading;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;


namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
  /// <summary>
  /// At most one listener is kept, and when present it sits at index 0 of the collection.
  /// </summary>
  public class ListenerBridgeContainer<TEventArgs, TListener> : IEventInvokeQueue<TEventArgs>, IDisposable
    where TEventArgs: EventArgs
    where TListener: class, IListenerBridge<TEventArgs>
  {

    #region Private Members
    private readonly SensorBase _sensorBase;
    private readonly Action<TListener> _AddAction;
    private readonly Action<TListener> _RemoveAction;
    private readonly List<TListener> _EventNotifierCollection = new List<TListener>();
    private BlockingCollection<TEventArgs> _eventQueue;
    /// <summary>
    /// Created on first read, so after _DestroyLastListener sets it to null, the next Enqueue gets
    /// a fresh open queue instead of the completed one.
    /// </summary>
    private BlockingCollection<TEventArgs> _EventQueue
    {
      get
      {
        return _eventQueue ?? (_eventQueue = new BlockingCollection<TEventArgs>(new ConcurrentQueue<TEventArgs>()));
      }

      set
      {
        _eventQueue = value;
      }
    }
    /// <summary>
    /// Serializes take-and-invoke across pool threads, so handler calls started by Enqueue never
    /// overlap.
    /// </summary>
    private object _sync = new object();
    private bool _disposed = false;
    #endregion

    #region Public Properties
    public SensorBase Sensor
    {
      get
      {
        return _sensorBase;
      }
    }
    #endregion


    #region Constructors
    public ListenerBridgeContainer(SensorBase sensorBase, Action<TListener> addAction, Action<TListener> removeAction)
    {
      this._sensorBase = sensorBase;
      this._AddAction = addAction;
      this._RemoveAction = removeAction;
    }
    #endregion

    #region Public Methods
    public void Enqueue(TEventArgs item)
    {
      try
      {
        // Captured locally so the work item keeps using this queue even if it is completed and
        // replaced before the item runs.
        BlockingCollection<TEventArgs> queue = _EventQueue;
        queue.Add(item);
        // One work item is queued per added argument, and each takes whatever argument is at the
        // head. For example, after three Enqueue calls, three items run and together take all
        // three arguments in insertion order, whichever thread runs first.
        ThreadPool.QueueUserWorkItem(delegate (object state)
        {
          TEventArgs tmpItem;
          if (queue.IsCompleted == false)
          {
            try
            {
              lock (_sync)
              {
                tmpItem = queue.Take();
                InvokeEvent(tmpItem);
              }
            }
            catch (Exception exception)
            {
              // A Take that fails because the queue was completed and drained in the meantime is
              // not reported.
              if (queue.IsCompleted == false)
              {
                Sensor.ErrorLog("ListenerBridgeContainer<" + typeof(TEventArgs).FullName + ", " + typeof(TListener).FullName + ">", exception, "Error Accessing EventArgs Queue");
                EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exception);
              }
            }
          }
        });
      }
      catch (Exception exception)
      {
        Sensor.ErrorLog("EventHandler<" + typeof(TEventArgs).FullName + ">", exception, "Adding " + typeof(TEventArgs).FullName + " to Queue");
        // Notify the corresponding subscribed event
        EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exception);
      }
    }



    public void InvokeEvent(TEventArgs args)
    {
      try
      {
        // GetListener throws when no listener exists. That exception is caught below and logged,
        // so an argument taken after the last handler left produces an error entry instead of a
        // call.
        IListenerBridge<TEventArgs> listenerBridge = GetListener();
        if (listenerBridge == null)
        {
          return;
        }
        System.EventHandler<TEventArgs> newEventHandler = listenerBridge.EventHandler;
        if (newEventHandler == null)
        {
          return;
        }
        newEventHandler(this, args);
      }
      catch (Exception exception)
      {
        Sensor.ErrorLog("EventHandler<" + typeof(TEventArgs).FullName + ">", exception, "Triggering Event handler with " + typeof(TEventArgs).FullName);
        // Notify the corresponding subscribed event
        EventHandlerExceptionNotifier.Instance.OnExceptionOccured(this, exception);
      }
    }


    #endregion

    #region IDisposable Support

    /// <summary>
    /// Clears every handler and unregisters each listener through the remove action. The queue
    /// itself is not completed here.
    /// </summary>
    public void Dispose()
    {
      if (_disposed == false)
      {
        foreach (TListener item in _EventNotifierCollection)
        {
          IListenerBridge<TEventArgs> listener = item;
          listener.EventHandler = null;
          this._RemoveAction(item);
        }
        _EventNotifierCollection.Clear();
        _disposed = true;
      }
      GC.SuppressFinalize(this);
    }
    #endregion

    #region Private methods


    /// <summary>
    /// Creates a listener only when the collection is empty, so repeated Add calls share one
    /// listener. Throws ArgumentException when TListener has no public parameterless constructor.
    /// </summary>
    private void _CreateListener()
    {
      if (_EventNotifierCollection.Count == 0)
      {
        ConstructorInfo constructor = typeof(TListener).GetConstructor(Type.EmptyTypes);
        if (constructor == null)
        {
          throw new ArgumentException("Invalid Listener");
        }
        TListener listener = (TListener)constructor.Invoke(new object[0]);
        // Links the listener back to this container before registering it, so arguments it
        // enqueues reach this queue.
        listener.EventInvokeQueue = this;
        _EventNotifierCollection.Add(listener);
        this._AddAction(listener);
      }
    }



    private void _DestroyLastListener()
    {
      if (_EventNotifierCollection.Count > 0)
      {
        // A null delegate means the last handler was removed. Only then is the listener
        // unregistered and the queue completed and dropped.
        var func = _EventNotifierCollection[0].EventHandler;
        if (func == null)
        {
          _RemoveAction(_EventNotifierCollection[0]);
          _EventNotifierCollection.Clear();
          _EventQueue.CompleteAdding();
          _EventQueue = null;
        }
      }
    }
    #endregion

    #region Internal methods
    public TListener GetListener()
    {
      TListener listener = null;
      lock (this._EventNotifierCollection)
      {
        if (_EventNotifierCollection.Count > 0)
        {
          listener = _EventNotifierCollection[0];
        }
        else
        {
          throw new ArgumentException("Invalid Listener");
        }
      }
      return listener;
    }

    /// <summary>
    /// Holding the collection lock makes creating the listener and attaching the handler a single
    /// step with respect to Remove and GetListener.
    /// </summary>
    public void Add(System.EventHandler<TEventArgs> eventHandler)
    {
      TListener listener = null;
      lock (this._EventNotifierCollection)
      {
        // Create new listener and save it
        _CreateListener();
        listener = _EventNotifierCollection[0];
        listener.EventHandler += eventHandler;
      }
    }

    public void Remove(System.EventHandler<TEventArgs> eventHandler)
    {
      lock (this._EventNotifierCollection)
      {
        if (_EventNotifierCollection.Count > 0)
        {
          _EventNotifierCollection[0].EventHandler -= eventHandler;
          _DestroyLastListener();
        }
      }
    }
    #endregion
  }

}

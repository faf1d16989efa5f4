using System;
using System.Collections.Generic;
using System.Threading;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Power
{
    /// <summary>
    /// Base class of <see cref="IBrasatecInterface"/> which implements <see cref="IBrasatecPower"/>.
    /// </summary>
    /// <example>
    /// The following code example shows how to get the battery level of a sensor.
    /// <code language="C#">
    /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
    /// {
    ///     IBrasatecPower power = sensor.Power;
    ///     if (null != power)
    ///     {
    ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
    ///         power.BeginPollCurrentPowerSource(interval, null, null);
    ///     }
    /// }
    /// 
    /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
    /// {
    ///     IBattery battery = e.PowerSource as IBattery;
    ///     if (null != battery)
    ///     {
    ///         int level = battery.Level;
    ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
    ///     }
    /// }
    /// </code>
    /// </example>
    public abstract class BrasatecPowerBase : IBrasatecPower
    {
        #region Constructor
        /// <summary>
        /// This class is abstract. Derived drivers supply GetPowerSources and set
        /// CurrentPowerSource.
        /// </summary>
        protected BrasatecPowerBase()
        {

        }
        #endregion

        #region CurrentPowerSourceChanged
        /// <summary>
        /// This backing delegate is replaced as a whole, never mutated. The add and remove
        /// accessors swap it atomically, and the raiser reads one snapshot.
        /// </summary>
        private EventHandler<PowerSourceEventArgs> _currentPowerSourceChanged;

    	/// <summary>
        /// Occurs when the current power source of the sensor changes.
        /// </summary>
        /// <example>
        /// The following code example shows how to get the level of the power sources of a sensor.
        /// <code language="C#">
        /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     if (null != power)
        ///     {
        ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
        ///         power.BeginPollCurrentPowerSource(interval, null, null);
        ///     }
        /// }
        /// 
        /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
        /// {
        ///     IBattery battery = e.PowerSource as IBattery;
        ///     if (null != battery)
        ///     {
        ///         int level = battery.Level;
        ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
        ///     }
        /// }
        /// </code>
        /// </example>
    	public virtual event EventHandler<PowerSourceEventArgs> CurrentPowerSourceChanged
        {
            // This is a lock-free subscribe. It builds a combined delegate from the value it last
            // read and publishes it only if the field still holds that value. If another thread
            // changed the field in between, CompareExchange returns the newer delegate and the
            // loop retries, so no concurrent subscription is lost.
            add
            {
                EventHandler<PowerSourceEventArgs> handler;
                EventHandler<PowerSourceEventArgs> oldHandler = _currentPowerSourceChanged;
                do
                {
                    handler = oldHandler;
                    // Delegate.Combine with a null handler returns value itself, so the first
                    // subscriber needs no special case.
                    EventHandler<PowerSourceEventArgs> newHandler = (EventHandler<PowerSourceEventArgs>)Delegate.Combine(handler, value);
                    oldHandler = Interlocked.CompareExchange(ref _currentPowerSourceChanged, newHandler, handler);
                } while (handler != oldHandler);
            }
            // This mirrors add: it retries until the removal is applied to the current delegate.
            // Removing a handler that is not subscribed leaves the list unchanged, and removing
            // the last one sets the field to null.
            remove
            {
                EventHandler<PowerSourceEventArgs> handler;
                EventHandler<PowerSourceEventArgs> oldHandler = _currentPowerSourceChanged;
                do
                {
                    handler = oldHandler;
                    // Delegate.Remove removes only the last occurrence of value, so a handler
                    // added twice stays subscribed once.
                    EventHandler<PowerSourceEventArgs> newHandler = (EventHandler<PowerSourceEventArgs>)Delegate.Remove(handler, value);
                    oldHandler = Interlocked.CompareExchange(ref _currentPowerSourceChanged, newHandler, handler);
                } while (handler != oldHandler);
            }
        }

        #endregion

        #region BeginGetPowerSources

        /// <summary>
        /// Begins to retrieve all power sources of this sensor and the current one asynchronously.
        /// </summary>
        /// <typeparam name="TPowerSource">The type of the power source to retrieve. Base types can be used to retrieve all implementations of the <see cref="IPowerSource"/> interface.</typeparam>
        /// <param name="callback">
        /// An optional asynchronous callback function, to be called when the asynchronous operation has finished.
        /// If callback is null, the delegate is not called.
        /// </param>
        /// <param name="state">
        /// A user-provided object that distinguishes this particular asynchronous request from other requests that are in progress.
        /// If <see cref="System.IAsyncResult"/> is null, state is null.
        /// </param>
        /// <returns>An <see cref="System.IAsyncResult"/> that references the asynchronous operation.</returns>
        /// <example>
        /// The following code example shows how to get the battery level of the sensor.
        /// <code language="C#">
        /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     if (null != power)
        ///     {
        ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
        ///         power.BeginPollCurrentPowerSource(interval, null, null);
        ///     }
        /// }
        /// 
        /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
        /// {
        ///     IBattery battery = e.PowerSource as IBattery;
        ///     if (null != battery)
        ///     {
        ///         int level = battery.Level;
        ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
        ///     }
        /// }
        /// </code>
        /// </example>
        public virtual IAsyncResult BeginGetPowerSources<TPowerSource>(AsyncCallback callback, object state) where TPowerSource:class, IPowerSource
        {
            // GetPowerSources runs through AsyncHelper. Results and exceptions come back through
            // EndGetPowerSources with the same type argument.
            return AsyncHelper.BeginMethod(GetPowerSources<TPowerSource>, callback, state);
        }

        #endregion

        #region BeginGetPowerSources

        /// <summary>
        /// Begins to retrieve all power sources of this sensor and the current one asynchronously.
        /// </summary>
        /// <typeparam name="TPowerSource">The type of the power source to retrieve. Base types can be used to retrieve all implementations of the <see cref="IPowerSource"/> interface.</typeparam>
        /// <param name="callback">
        /// An optional asynchronous callback function, to be called when the asynchronous operation has finished.
        /// If callback is null, the delegate is not called.
        /// </param>
        /// <returns>An <see cref="System.IAsyncResult"/> that references the asynchronous operation.</returns>
        /// <example>
        /// The following code example shows how to get the battery level of the sensor.
        /// <code language="C#">
        /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     if (null != power)
        ///     {
        ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
        ///         power.BeginPollCurrentPowerSource(interval, null, null);
        ///     }
        /// }
        /// 
        /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
        /// {
        ///     IBattery battery = e.PowerSource as IBattery;
        ///     if (null != battery)
        ///     {
        ///         int level = battery.Level;
        ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
        ///     }
        /// }
        /// </code>
        /// </example>
        public virtual IAsyncResult BeginGetPowerSources<TPowerSource>(AsyncCallback callback) where TPowerSource : class, IPowerSource
        {
            // This is a convenience overload with no state object, so the IAsyncResult's
            // AsyncState is null.
            return BeginGetPowerSources<TPowerSource>(callback, null);
        }

        #endregion

        #region EndGetPowerSources

        /// <summary>
        /// Ends the asynchronous retrieval of all power sources of this sensor.
        /// </summary>
        /// <typeparam name="TPowerSource">The type of the power source to retrieve. Base types can be used to retrieve all implementations of the <see cref="IPowerSource"/> interface.</typeparam>
        /// <param name="asyncResult">The <see cref="IAsyncResult"/> that references the asynchronous operation.</param>
        /// <returns>An enumeration of the <typeparamref name="TPowerSource"/>s of the sensor.</returns>
        /// <example>
        /// The following code example shows how to get the battery level of the sensor.
        /// <code language="C#">
        /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     if (null != power)
        ///     {
        ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
        ///         power.BeginPollCurrentPowerSource(interval, null, null);
        ///     }
        /// }
        /// 
        /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
        /// {
        ///     IBattery battery = e.PowerSource as IBattery;
        ///     if (null != battery)
        ///     {
        ///         int level = battery.Level;
        ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
        ///     }
        /// }
        /// 
        /// public IEnumerable&lt;IPowerSource&gt; GetAllBatteriesWithState(ISensor sensor, BatteryChargingState state)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     IEnumerable&lt;IPowerSource&gt; powerSources = power.EndGetPowerSources(power.BeginGetPowerSources(null, null));
        ///     List&lt;IPowerSource&gt; matchingPowerSources = new List&lt;IPowerSource&gt;();
        ///     foreach (IPowerSource powerSource in powerSources)
        ///     {
        ///         if (powerSource is IBattery)
        ///         {
        ///             IBattery battery = (IBattery)powerSource;
        ///             if (battery.ChargingState == state)
        ///             {
        ///                 matchingPowerSources.Add(powerSource);
        ///             }
        ///         }
        ///     }
        ///     return matchingPowerSources;
        /// }
        /// </code>
        /// </example>
        public virtual IEnumerable<TPowerSource> EndGetPowerSources<TPowerSource>(IAsyncResult asyncResult) where TPowerSource:class, IPowerSource
        {
            // The type argument must match the one used in BeginGetPowerSources, because the
            // result is read back as IEnumerable<TPowerSource>.
            return AsyncHelper.EndMethod<IEnumerable<TPowerSource>>(asyncResult);
        }
        #endregion

        #region GetPowerSources
        /// <summary>
        /// Retrieves all power sources of this sensor and the current one.
        /// </summary>
        /// <typeparam name="TPowerSource">The type of the power source to retrieve. Base types can be used to retrieve all implementations of the <see cref="IPowerSource"/> interface.</typeparam>
        /// <returns>An <see cref="IEnumerable&lt;TPowerSource&gt;"/> of all power sources.</returns>
        /// <example>
        /// The following code example shows how to get the battery level of the sensor.
        /// <code language="C#">
        /// public void ActivateBatteryLevelPolling(ISensor sensor, int interval)
        /// {
        ///     IBrasatecPower power = sensor.Power;
        ///     if (null != power)
        ///     {
        ///         power.CurrentPowerSourceChanged += new EventHandler&lt;PowerSourceEventArgs&gt;(power_CurrentPowerSourceChanged);
        ///         power.BeginPollCurrentPowerSource(interval, null, null);
        ///     }
        /// }
        /// 
        /// void power_CurrentPowerSourceChanged(object sender, PowerSourceEventArgs e)
        /// {
        ///     IBattery battery = e.PowerSource as IBattery;
        ///     if (null != battery)
        ///     {
        ///         int level = battery.Level;
        ///         Console.WriteLine("PowerSource is a battery with level: {0}", level);
        ///     }
        /// }
        /// </code>
        /// </example>
        public abstract IEnumerable<TPowerSource> GetPowerSources<TPowerSource>() where TPowerSource:class, IPowerSource;

    	#endregion

        #region InterfaceType

        /// <summary>
        /// Gets the <see cref="InterfaceType"/> of this <see cref="IBrasatecInterface"/>.
        /// </summary>
        /// <value>The <see cref="InterfaceType"/> of this <see cref="IBrasatecInterface"/>.</value>
        /// <example>
        /// The following example shows how to get all interface types of a specific sensor.
        /// <code language="C#">
        /// public IEnumerable&lt;InterfaceType&gt; GetAllInterfaceTypes(ISensor brasatecSensor)
        /// {
        ///     List&lt;InterfaceType&gt; list = new List&lt;InterfaceType&gt;();
        ///		foreach(IBrasatecInterface brasatecInterface in brasatecSensor.GetInterfaces())
        ///		{
        ///			list.Add(brasatecInterface.InterfaceType);
        ///		}
        ///		return list;
        /// }
        /// </code>
        /// </example>
        public InterfaceType InterfaceType
        {
            // This is fixed, so every derived power service reports itself as the Power interface.
            get { return InterfaceType.Power; }
        }
        #endregion

        #region CurrentPowerSource

        private IPowerSource _currentPowerSource;

        /// <summary>
        /// Gets the current power source of this sensor.
        /// </summary>
        /// <value>The current power source of this sensor.</value>
        public virtual IPowerSource CurrentPowerSource
        {
            get { return _currentPowerSource; }
            // Only derived classes may change the current source. Setting it does not raise
            // CurrentPowerSourceChanged; the derived class must call OnCurrentPowerSourceChanged
            // itself.
            protected set { _currentPowerSource = value; }
        }

        #endregion

        #region OnCurrentPowerSourceChanged
        /// <summary>
        /// Invokes the <see cref="CurrentPowerSourceChanged"/> event.
        /// </summary>
        /// <param name="sensor">The sensor, which is the source of the event.</param>
        /// <param name="e">The event arguments.</param>
        protected virtual void OnCurrentPowerSourceChanged(ISensor sensor, PowerSourceEventArgs e)
        {
            // The delegate is copied to a local first, so a concurrent unsubscribe that sets the
            // field to null cannot cause a NullReferenceException between the check and the call.
            EventHandler<PowerSourceEventArgs> eventHandler = _currentPowerSourceChanged;
            if (null != eventHandler)
            {
                // The sensor, not this object, is passed as the sender. Handlers run synchronously
                // on the raising thread, and an exception in one stops the rest.
                eventHandler(sensor, e);
            }
        }
        #endregion
    }
}

using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using Brimeto.Brasatec.Connection;

namespace Brimeto.Brasatec.DriverCommon
{
    /// <summary>
    /// Abstract Sensor base class
    /// </summary>
    public abstract class SensorBase : ISensor, IBrasatecInterfaceProvider, IDisposable
    {
        #region Variables

        #region Private
        /// <summary>
        /// Each backing delegate is replaced as a whole by the lock-free add/remove loops below and
        /// is never changed in place.
        /// </summary>
        private EventHandler<ConnectionStateChangedEventArgs> connectionStateChanged;
        private EventHandler disconnectRequested;
        private EventHandler<SensorErrorEventArgs> errorOccurred;
        /// <summary>
        /// A new sensor starts Disconnected. The setter only reports real changes, so no event
        /// fires for this initial value.
        /// </summary>
        private ConnectionState connectionState = ConnectionState.Disconnected;
        private ConnectionSettings connectionSettings;
        private DriverBase driver;
        #endregion
    
        #endregion

        #region Public Interface 

        #region ISensor
        protected abstract Logger Logger { get; }

        /// <summary>
        /// Create a ConnectionParameter with a specified ConnectionType and ConnectionParameterType. 
        /// Can't be null - will throw a ArgumentNullException. Can't be unsupported - will throw a NotSupportedExecption
        /// Create only what you get back in ListSupportedConnectionParameterTypes().
        /// </summary>
        /// <param name="connectionParameterType">The ConnectionParameterType (BluetoothParameterType, IpParameterType or UsbParameterType).</param>
        /// <returns>An IConnectionParameter instance that can be cast to the approprate type.</returns>
        public abstract IConnectionParameter CreateConnectionParameter(ConnectionParameterType connectionParameterType);

        /// <summary>
        /// Connect to the Sensor. The Connect() method is synchronously and can be cancelled by a call to CancelConnect().
        /// Use the ConnectionStateChanged event to be updated when the connection state changes (such as Disconnected, Connecting and Connected).
        /// Check the ConnectionState property to get the state of the connection.
        /// </summary>
        /// <param name="connectionSettings">The parameters that holds the connection settings.</param>
        public abstract void Connect(ConnectionSettings connectionSettings);

        /// <summary>
        /// Cancel a connect in progress. It will attempt to cancel a connect in progress and will throw a OperationCanceledException in the thread that was blocked
        /// by the Connect() call. Check ConnectionState to see if the cancel attempt was succesful.
        /// </summary>
        public abstract void CancelConnect();

        /// <summary>
        /// Disconnect from the Sensor. Disconnect() is performed in a async manner - both synchronously and asynchronously.
        /// If no exception is thrown, the ConnectionStateChanged event will be fired, and the ConnectionState will be one of the following:
        /// - ConnectionState.Connected
        /// - ConnectionState.WaitingForSensorToTurnOn (will return to ConnectionState.Disconnected if Sensor is not on within a timeout period)
        /// - ConnectionState.Disconnected
        /// Use the ConnectionStateChanged event to correctly handle the various flows.
        /// 
        /// The default DisconnectMode is DisconnectMode.PowerOff50Percent to allow a user to disconnect and reconnect the Sensor without turning it off.
        /// In v1r8 a new functionality was added to disconnect() - see the v1r8 release notes for more information. 
        /// The following comments is relevant only when using a DisconnectMode that dictates that the Sensor must be turned off!
        /// </summary>
        /// <remarks>
        /// If EntryPoint configuration is set using UsbSensorConnectionSettings.AskUserToTurnOnIfNecessary flag, after calling this method it
        /// will be waiting and checking if Sensor is in power on position. The method will timeout eventually.
        /// Application may still cancel current connection procedure by calling Disconnect() again. This method is then synchronous and is
        /// not able to detect that Sensor is in power off position. It means that the method will end reporting disconnected status immediately.
        /// </remarks>
        public abstract void Disconnect();

        /// <inheritdoc /> 
        public abstract void Disconnect(DisconnectMode disconnectMode);

        /// <summary>
        /// List supported DisconnectModes. Never returns null, but could return a empty list if not supported.
        /// </summary>
        /// <returns></returns>
        public abstract IEnumerable<DisconnectMode> ListSupportedDisconnectModes();

        /// <summary>
        /// List ConnectionTypes(BluetoothType, UsbType and/or IpType). 
        /// Never returns null, but could return a empty list if no connection are supported.
        /// This list can be used to verify if a connection is supported before any alternative code/logic is invoked.
        /// </summary>
        /// <returns>A list of supported ConnectionType.</returns>
        /// <remarks>
        /// Only call this method after calling SetConnectionSettings and BeginActivate has been called and the result has been returned (starting ESF) - AKA when the Driver is activated
        /// </remarks>
        public abstract IEnumerable<ConnectionType> ListSupportedConnectionTypes();

        /// <summary>
        /// List ConnectionParameterType for a given ConnectionType. 
        /// Can't be null - will throw a ArgumentNullException. Never returns null, but could return a empty list if not supported.
        /// This list can be used to verify if a connection is supported before any alternative code/logic is invoked. 
        /// </summary>
        /// <param name="connectionType">The ConnectionType to verify</param>
        /// <returns>The list of ConnectionParameterType that are supported.</returns>
        /// <remarks>
        /// Only call this method after calling SetConnectionSettings and BeginActivate has been called and the result has been returned (starting ESF) - AKA when the Driver is activated
        /// </remarks>
        public abstract IEnumerable<ConnectionParameterType> ListSupportedConnectionParameterTypes(ConnectionType connectionType);

        /// <summary>
        /// Event triggered asynchronously when the connection state is changing.
        /// See ConnectionStateChangedEventArgs.ConnectionState for the new ConnectionState.
        /// </summary>
        public virtual event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged
        {
            // Lock-free subscribe. Delegate.Combine returns a new delegate, and the
            // compare-exchange only publishes it if no other thread replaced the field in the
            // meantime. Otherwise the loop reads again and retries, so concurrent subscriptions
            // are never lost.
            add
            {
                EventHandler<ConnectionStateChangedEventArgs> oldHandler, newHandler;
                do
                {
                    // This snapshot is the value the compare-exchange expects to find. A mismatch
                    // means another thread won the race.
                    oldHandler = connectionStateChanged;
                    newHandler = (EventHandler<ConnectionStateChangedEventArgs>)Delegate.Combine(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref connectionStateChanged, newHandler, oldHandler) != oldHandler);
            }

            // Lock-free unsubscribe, using the same retry rule as add. Delegate.Remove returns the
            // list unchanged when the handler is not subscribed, and the field becomes null once
            // the last handler is removed.
            remove
            {
                EventHandler<ConnectionStateChangedEventArgs> oldHandler, newHandler;
                do
                {
                    oldHandler = connectionStateChanged;
                    newHandler = (EventHandler<ConnectionStateChangedEventArgs>)Delegate.Remove(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref connectionStateChanged, newHandler, oldHandler) != oldHandler);
            }
        }

        /// <summary>
        ///  Event triggered asynchronously when the Disconnect is requested.
        /// </summary>
        /// <remarks>
        /// Applications are encouraged to use this event to find out when the Sensor is disconnected because it provides consistent behavior accross when Disconnect is requested by the Driver or by the Sensor.
        /// For example when an error occurs or when Power off is initiated by the Sensor.
        /// 
        /// This event is fired when the Sensor is about to disconnect. The event is fired before ConnectionStateChanged to ConnectionState.Disconnecting.
        /// If an application have no use cases for Power off by Driver or Power off by Sensor implemented, it does not have to handle this event.     
        /// </remarks>
        public event EventHandler DisconnectRequested
        {
            // Same compare-exchange retry pattern as ConnectionStateChanged, applied to the
            // disconnectRequested field.
            add
            {
                EventHandler oldHandler, newHandler;
                do
                {
                    oldHandler = disconnectRequested;
                    newHandler = (EventHandler)Delegate.Combine(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref disconnectRequested, newHandler, oldHandler) != oldHandler);
            }

            // Removing a handler that was never added leaves the list as it was. The loop still
            // ends after one successful exchange.
            remove
            {
                EventHandler oldHandler, newHandler;
                do
                {
                    oldHandler = disconnectRequested;
                    newHandler = (EventHandler)Delegate.Remove(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref disconnectRequested, newHandler, oldHandler) != oldHandler);
            }
        }

        /// <summary>
        /// Event triggered when a Driver (component) cannot handle a specifc setting. 
        /// The ConnectionSettings.ConnectionParameter.RemoteDeviceInformation property is described in the v2r0 Release Notes
        /// </summary>
        public virtual event EventHandler<SensorErrorEventArgs> ErrorOccurred
        {
            // Same compare-exchange retry pattern, applied to the errorOccurred field that
            // OnErrorOccurred reads.
            add
            {
                EventHandler<SensorErrorEventArgs> oldHandler, newHandler;
                do
                {
                    oldHandler = errorOccurred;
                    newHandler = (EventHandler<SensorErrorEventArgs>)Delegate.Combine(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref errorOccurred, newHandler, oldHandler) != oldHandler);
            }

            // When the last handler is removed the field becomes null, and OnErrorOccurred then
            // raises nothing.
            remove
            {
                EventHandler<SensorErrorEventArgs> oldHandler, newHandler;
                do
                {
                    oldHandler = errorOccurred;
                    newHandler = (EventHandler<SensorErrorEventArgs>)Delegate.Remove(oldHandler, value);
                }
                while (Interlocked.CompareExchange(ref errorOccurred, newHandler, oldHandler) != oldHandler);
            }

        }

        /// <summary>
        /// The current ConnectionSettings after Connect() has been invoked (sync or async).
        /// </summary>
        public ConnectionSettings ConnectionSettings
        {
            get { return connectionSettings; }
            protected set { connectionSettings = value; }
        }

        /// <summary>
        /// Verify if a specified DisconnectMode is supported ([does not].Contain(DisconnectMode.PowerOff50Percent). 
        /// </summary>
        /// <param name="disconnectMode">The DisconnectMode to verify</param>
        /// <returns></returns>
        public virtual bool IsSupported(DisconnectMode disconnectMode)
        {
            // The list is requested again on every call, so the answer always follows the current
            // subclass result. An empty list gives false for every mode.
            return ListSupportedDisconnectModes().Contains(disconnectMode);
        }

        /// <summary>
        /// Verify if a specified ConnectionType is supported ([does not].Contain(ConnectionType.Bluetooth)). 
        /// Calls ListSupportedConnectionTypes() and use the list.
        /// </summary>
        /// <param name="connectionType">The ConnectionType to verify</param>
        /// <returns></returns>
        public virtual bool IsSupported(ConnectionType connectionType)
        {
            // Builds the full list on each call. Callers checking many types should fetch the list
            // once instead.
            return ListSupportedConnectionTypes().Contains(connectionType);
        }

        /// <summary>
        /// Verify if a specified ConnectionParameterType is supported. Example: [does not].Contain(ConnectionParameterType.ComPort). 
        /// Calls ListSupportedConnectionParameterTypes() and use the list.
        /// </summary>
        /// <remarks>
        /// Only call this method after calling SetConnectionSettings and BeginActivate has been called and the result has been returned (starting ESF) - AKA when the Driver is activated
        /// </remarks>
        /// <param name="connectionType">The ConnectionType to verify</param>
        /// <param name="connectionParametertype">The ConnectionParameterType to verify</param>
        /// <returns></returns>
        public virtual bool IsSupported(ConnectionType connectionType, ConnectionParameterType connectionParametertype)
        {
            // The parameter list depends on the connection type, so the same parameter type can be
            // supported for one connection type and not for another.
            return ListSupportedConnectionParameterTypes(connectionType).Contains(connectionParametertype);
        }

        /// <summary>
        /// Current connection state (Disconnected, Connecting, Connected or Disconnecting)
        /// </summary>
        public virtual ConnectionState ConnectionState
        {
            get { return connectionState; }
            // Setting the current value again does nothing: no hook runs and no event fires. The
            // read-compare-write here holds no lock, so concurrent setters are not serialized.
            protected set
            {
                var oldConnectionState = connectionState;
                if (connectionState != value)
                {
                    // DisconnectRequested fires only on the Connected to Disconnecting step, and
                    // before the field changes. Handlers therefore still read ConnectionState as
                    // Connected. Moving this below the assignment would change what they observe.
                    if (value == ConnectionState.Disconnecting && oldConnectionState == ConnectionState.Connected && disconnectRequested != null)
                    { 
                        disconnectRequested(this, EventArgs.Empty); 
                    }

                    // Store the new state before the hooks and ConnectionStateChanged run, so they
                    // read the new value.
                    connectionState = value;

                    // OnConnected runs only for Connecting to Connected. A jump from any other
                    // state to Connected skips it.
                    if(value == ConnectionState.Connected && oldConnectionState == ConnectionState.Connecting)
                    {
                        OnConnected();
                    }

                    // OnDisconnecting runs after DisconnectRequested and before
                    // ConnectionStateChanged, for the same Connected to Disconnecting step only.
                    if (value == ConnectionState.Disconnecting && oldConnectionState == ConnectionState.Connected)
                    {
                        OnDisconnecting();
                    }

                    // Copy the delegate to a local so an unsubscribe on another thread between the
                    // null check and the call cannot make it null. The handlers run on the thread
                    // that set the state.
                    var handler = connectionStateChanged;
                    // The event args carry the new state that was just stored.
                    if (handler != null) handler(this, new ConnectionStateChangedEventArgs(this, connectionState));
                }
            }
        }

        /// <summary>
        /// A general reference to the Driver instance that this Sensor belongs to. This is set internally by the Driver when the Sensor object is created or updated. Will never be null.
        /// </summary>
        public DriverBase Driver
        {
            get { return driver; }
            // Any caller can replace this. Nothing here checks for null.
            set { driver = value; }
        }

        /// <summary>
        /// Method invoked when a connection is established. Applications should use the event ConnectionStateChanged instead.
        /// </summary>
        /// <remarks>
        /// Note this virtual function is called internally by the Driver, you do not have to call it.
        /// </remarks>
        protected virtual void OnConnected()
        {

        }

        /// <summary>
        /// Method invoked when a Sensor is requested to disconnect (power off).
        /// Applications should use the event DisconnectRequested instead.
        /// </summary>
        /// <remarks>
        /// Note this virtual function is called internally by the Driver, you do not have to call it.
        /// </remarks>
        protected virtual void OnDisconnecting()
        {

        }

        /// <summary>
        /// Begin a asynchronous operation for Connect() on a new thread. 
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true.
        /// </summary>
        /// <param name="connectionSettings">The parameters that holds the connection settings.</param>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginConnect(ConnectionSettings connectionSettings, AsyncCallback callback, object state)
        {
            // The method group passes the abstract Connect, so the subclass override runs on the
            // helper's worker. Exceptions are expected to surface through EndConnect.
            return AsyncHelper.BeginMethod(Connect, connectionSettings, callback, state);
        }

        /// <summary>
        /// Begin a asynchronous operation for Connect() on a new thread. 
        /// Calls BeginConnect(ConnectionSettings, callback, null).
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true.
        /// </summary>
        /// <param name="connectionSettings">The parameters that holds the connection settings.</param>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginConnect(ConnectionSettings connectionSettings, AsyncCallback callback)
        {
            // A null state object is passed through unchanged to the callback's
            // IAsyncResult.AsyncState.
            return BeginConnect(connectionSettings, callback, null);
        }

        /// <summary>
        /// End a asynchronous operation started by Connect() on the same thread.
        /// </summary>
        /// <param name="asyncResult"></param>
        public virtual void EndConnect(IAsyncResult asyncResult)
        {
            // Pair each BeginConnect with exactly one EndConnect, so that the result is collected
            // by the helper.
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Begin a asynchronous operation for CancelConnect() on a new thread. 
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true.
        /// </summary>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginCancelConnect(AsyncCallback callback, object state)
        {
            // Runs the subclass CancelConnect off the calling thread. The blocked Connect still
            // sees the OperationCanceledException on its own thread.
            return AsyncHelper.BeginMethod(CancelConnect, callback, state);
        }

        /// <summary>
        /// Begin a asynchronous operation for CancelConnect() on a new thread. 
        /// Calls BeginCancelConnect(callback, null).
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true.
        /// </summary>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginCancelConnect(AsyncCallback callback)
        {
            return BeginCancelConnect(callback, null);
        }

        /// <summary>
        /// End a asynchronous operation started by CancelConnect() on the same thread.
        /// </summary>
        /// <param name="asyncResult"></param>
        public virtual void EndCancelConnect(IAsyncResult asyncResult)
        {
            AsyncHelper.EndMethod(asyncResult);
        }

        /// <summary>
        /// Begin a asynchronous operation for Disconnect() on a new thread. 
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true.
        /// </summary>
        /// <param name="disconnectMode"></param>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDisconnect(DisconnectMode disconnectMode, AsyncCallback callback, object state)
        {
            // Binds to the Disconnect(DisconnectMode) overload because a mode argument is passed.
            return AsyncHelper.BeginMethod(Disconnect, disconnectMode, callback, state);
        }

        /// <summary>
        /// Begin a asynchronous operation for Disconnect() on a new thread. BeginDisconnect(DisconnectMode.PowerOffXXXX, callback, null).
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true. 
        /// </summary>
        /// <param name="callback"></param>
        /// <param name="state"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDisconnect(AsyncCallback callback, object state)
        {
            // With no mode argument this binds to the parameterless Disconnect, which uses the
            // subclass default mode.
            return AsyncHelper.BeginMethod(Disconnect, callback, state);
        }

        /// <summary>
        ///  Begin a asynchronous operation for Disconnect() on a new thread. BeginDisconnect(callback, null).
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true. 
        /// </summary>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDisconnect(AsyncCallback callback)
        {
            // Passes a null state object.
            return BeginDisconnect(callback, null);
        }

        /// <summary>
        /// /// Begin a asynchronous operation for Disconnect() on a new thread. BeginDisconnect(mode, callback, null);.
        /// The asynchronous operation is not not done until IAsyncResult.CompletedSynchronously is true. 
        /// </summary>
        /// <param name="disconnectMode"></param>
        /// <param name="callback"></param>
        /// <returns></returns>
        public virtual IAsyncResult BeginDisconnect(DisconnectMode disconnectMode, AsyncCallback callback)
        {
            // Passes a null state object and keeps the given mode.
            return BeginDisconnect(disconnectMode, callback, null);
        }

        /// <summary>
        /// End a asynchronous operation started by Disconnect() on the same thread.
        /// </summary>
        /// <param name="asyncResult"></param>
        public virtual void EndDisconnect(IAsyncResult asyncResult)
        {
            // The same EndMethod serves every Begin variant, so any of the disconnect results can
            // be passed here.
            AsyncHelper.EndMethod(asyncResult);
        }
        #endregion

        #region IBrasatecInterfaceProvider

        /// <summary>
        /// Construct strongly typed SSIinterface. Will never return null, but will throw a NotSupportedException.
        /// </summary>
        /// <typeparam name="T"></typeparam>
        /// <returns></returns>
        public abstract T GetInterface<T>() where T : class, IBrasatecInterface;

        /// <summary>
        /// Construct strongly typed SSIinterface. Will never return null, but will throw a NotSupportedException or ArgumentNullException .
        /// </summary>
        /// <typeparam name="TBrasatecInterface"></typeparam>
        /// <param name="interfaceType">definition of the requested interface type</param>
        /// <returns></returns>
        public virtual TBrasatecInterface GetInterface<TBrasatecInterface>(InterfaceType<TBrasatecInterface> interfaceType) where TBrasatecInterface : class, IBrasatecInterface
        {
            // The interfaceType argument only selects TBrasatecInterface through type inference. Its
            // value is never read, so a null argument still reaches GetInterface<T>.
            return GetInterface<TBrasatecInterface>();
        }

        /// <summary>
        /// Determine if a specified InterfaceType is supported in the device. Will never return null, but will throw a ArgumentNullException if null.
        /// </summary>
        /// <param name="interfaceType"></param>
        /// <returns></returns>
        public virtual bool IsSupported(InterfaceType interfaceType)
        {
            // Fail fast on null rather than let the list lookup silently return false.
            if (interfaceType == null)
                throw new ArgumentNullException("interfaceType");

            // Uses the default equality of InterfaceType, as Contains does.
            return ListSupportedInterfaceTypes().Contains(interfaceType);
        }

        /// <summary>
        /// Determine if a specified BRASATECInterface is supported in the device. 
        /// </summary>
        /// <typeparam name="TBrasatecInterface"></typeparam>
        /// <returns></returns>
        public virtual bool IsSupported<TBrasatecInterface>() where TBrasatecInterface : class, IBrasatecInterface
        {
            // Matches by the generic type argument only, using OfType. An entry of type
            // InterfaceType<TBrasatecInterface> counts whatever its name.
            return ListSupportedInterfaceTypes().OfType<InterfaceType<TBrasatecInterface>>().Any();
        }

        /// <summary>
        /// List supported InterfaceTypes - InterfaceType has both a name() and a type() (TBrasatecInterface)
        /// </summary>
        /// <returns></returns>
        public abstract IEnumerable<InterfaceType> ListSupportedInterfaceTypes();

        /// <summary>
        /// List all licensed interface types, the result restricted by license. The points device is restricted by current status/mode, the result listed by this method is not restricted by current status/mode.
        /// Never returns null, but could return a empty list if a certain interface type is licensed.
        /// </summary>
        /// <remarks>
        /// This method behaves in exactly the same way as ListSupportedInterfaceTypes, and was introduced to bring SensorBase in consistence with Brasatec.GPS.PointsDriver.
        /// In Brasatec.GPS.PointsDriver, only licensed interfaces will be check in IsSupported method, thus leading to a difference in ListSupportedInterfaceTypes.
        /// </remarks>
        /// <returns></returns>
        public virtual IEnumerable<InterfaceType> ListLicensedInterfaceTypes()
        {
            // By default every supported interface counts as licensed. Subclasses that restrict by
            // license override this, and IsLicensed follows automatically.
            return ListSupportedInterfaceTypes();
        }

        /// <summary>
        /// Determine if a specified InterfaceType is licensed in the device,opposed to the IsSupported which check if the device hardware can support. Will never return null, but will throw a ArgumentNullException if null.
        /// </summary>
        /// <param name="interfaceType"></param>
        /// <returns></returns>
        public virtual bool IsLicensed(InterfaceType interfaceType)
        {
            if (interfaceType == null)
                throw new ArgumentNullException("interfaceType");

            // Goes through the virtual ListLicensedInterfaceTypes, so an override narrows the
            // result without changing this method.
            return ListLicensedInterfaceTypes().Contains(interfaceType);
        }

        /// <summary>
        /// Determine if a specified BRASATECInterface is licensed in the device, opposed to the IsSupported which check if the device hardware can support. Will never return null, but will throw a ArgumentNullException if null.
        /// </summary>
        /// <typeparam name="TBrasatecInterface"></typeparam>
        /// <returns></returns>
        public virtual bool IsLicensed<TBrasatecInterface>() where TBrasatecInterface : class, IBrasatecInterface
        {
            // Same type-argument match as IsSupported<T>, applied to the licensed list.
            return ListLicensedInterfaceTypes().OfType<InterfaceType<TBrasatecInterface>>().Any();
        }
        #endregion
    #endregion

        #region Implementation

        #region IDisposable method
        /// <summary>
        /// Releases all resources used by this <see cref="SensorBase"/> instance.
        /// </summary>
        public void Dispose()
        {
            // Subclasses release resources in Dispose(bool). Suppressing finalization means a
            // finalizer defined in a subclass will not run again after an explicit dispose.
            Dispose(true);
            GC.SuppressFinalize(this);
        }
        #endregion

        #region Protected method
        /// <summary>
        /// Releases unmanaged and - optionally - managed resources.
        /// </summary>
        /// <param name="disposing"><c>true</c> to release both managed and unmanaged resources; <c>false</c> to releases only unmanaged resources.</param>
        protected abstract void Dispose(bool disposing);
        #endregion

        #region Error handling
        /// <summary>
        /// Raised synchronously on the caller's thread. The local copy guards against an
        /// unsubscribe between the check and the call.
        /// </summary>
        protected void OnErrorOccurred(SensorErrorEventArgs e)
        {
            var handler = errorOccurred;
            if (handler != null) handler(this, e);
        }
        #endregion

        #region Logging

        #region Information messages

        /// <summary>
        /// Logs info messages
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="format">The format according to String.format().</param>
        /// <param name="args">The args.</param>
        public void InfoLog(string tag, string format, params object[] args)
        {
            // Logging is optional. When Logger returns null every log call is silently skipped.
            if (Logger != null)
            {
                Logger.Info(tag, format, args);
            }
        }

        /// <summary>
        /// Logs debug messages
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="format">The format according to String.format().</param>
        /// <param name="args">The args.</param>
        public void DebugLog(string tag, string format, params object[] args)
        {
            if (Logger != null)
            {
                Logger.Debug(tag, format, args);
            }
        }

        /// <summary>
        /// Logs thrown exceptions and throws given exception.
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="ex">The ex.</param>
        /// <param name="format">The format.</param>
        /// <param name="args">The args.</param>
        public void LogAndThrowException(string tag, Exception ex, string format, params object[] args)
        {
            // Log before throwing so the record exists even if a caller swallows the exception.
            ErrorLog(tag, ex, format, args);
            throw ex;
        }

        /// <summary>
        /// Logs the exception without a message of its own and throws it.
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="ex">The ex.</param>
        public void LogAndThrowException(string tag, Exception ex)
        {
            LogAndThrowException(tag, ex, string.Empty);
        }

        /// <summary>
        /// Logs error messages
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="format">The format according to String.format().</param>
        /// <param name="args">The args.</param>
        public void ErrorLog(string tag, string format, params object[] args)
        {
            if (Logger != null)
            {
                Logger.Error(tag, format, args);
            }
        }

        /// <summary>
        /// Logs error messages
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="format">The format according to String.format().</param>
        /// <param name="args">The args.</param>
        public void ErrorLog(string tag, Exception ex, string format, params object[] args)
        {
            if (Logger != null)
            {
                // unwraps task exceptions and logs contained exceptions separately
                var aggregateException = ex as AggregateException;
                // Flatten also unwraps nested AggregateExceptions. Each leaf is logged as its own
                // entry with the same message, and an aggregate with no inner exceptions logs
                // nothing.
                if (aggregateException != null)
                {
                    foreach (var innerException in aggregateException.Flatten().InnerExceptions)
                    {
                        Logger.Error(tag, innerException, format, args);    
                    }
                }
                else
                {
                    Logger.Error(tag, ex, format, args);
                }
            }
        }

#endregion

        #region Warnings

        /// <summary>
        /// Logs warning messages
        /// </summary>
        /// <param name="tag">The tag.</param>
        /// <param name="format">The format according to String.format().</param>
        /// <param name="args">The args.</param>
        public void WarnLog(string tag, string format, params object[] args)
        {
            if (Logger != null)
            {
                Logger.Warn(tag, format, args);
            }
        }

        #endregion

        #endregion

        #endregion
    }
}

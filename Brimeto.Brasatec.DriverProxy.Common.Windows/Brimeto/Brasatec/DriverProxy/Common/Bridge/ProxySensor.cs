/*
 * Adapts a native sensor object, created by the driver proxy, to the SensorBase API. Enum values
 * are converted in both directions through MappingTable subclasses, and native connection-state
 * callbacks reach managed subscribers through listener bridges that enqueue events. Feature
 * interfaces are built on first request in GetInterface and cached per requested type in
 * _interfaceDictionary. Connect, CancelConnect and both Disconnect overloads clear that cache, so
 * each new connection builds fresh wrappers. Dispose returns the native sensor to the driver proxy
 * and nulls the reference, after which adding or removing a listener does nothing.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using App.BrasatecDriver;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Calibration;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.SensorProperties;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Features.Subscriptions;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Authentication;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Diagnostics;
using Brimeto.Brasatec.Interfaces.FirmwareUpdate;
using Brimeto.Brasatec.Interfaces.Power;
using Brimeto.Brasatec.Interfaces.SensorName;
using Brimeto.Brasatec.Interfaces.SensorProperties;
using Brimeto.Brasatec.Interfaces.StartupConfiguration;
using Brimeto.Brasatec.Interfaces.Subscriptions;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
  public abstract partial class ProxySensor
    : SensorBase
  {
    /// <summary>
    /// Creates _sensorProxy in the constructors, and Dispose hands it back through destroySensor.
    /// </summary>
    private readonly IDriverProxy _driverProxy;
    /// <summary>
    /// Dispose(true) sets this to null. Only the listener add/remove helpers at the bottom test for
    /// null before using it.
    /// </summary>
    protected ISensorProxy _sensorProxy;
    /// <summary>
    /// Holds the settings proxy passed to the most recent native connect call.
    /// </summary>
    private ConnectionSettingsProxy _connectionSettingsProxy;
    /// <summary>
    /// Cache of feature wrappers keyed by the requested interface type. A null value records a type
    /// that IsSupported accepted but no GetInterface branch builds, so later requests return
    /// default without going through the branches again.
    /// </summary>
    protected readonly Dictionary<Type, IBrasatecInterface> _interfaceDictionary;
    /// <summary>
    /// Holds the native listener bridges. Its add and remove delegates forward each bridge to the
    /// native sensor.
    /// </summary>
    private readonly ListenerBridgeContainer<ConnectionStateChangedEventArgs, ProxySensor.ConnectionStateListenerBridge> _connectionStateListeners;
    /// <summary>
    /// Converts native interface types to InterfaceType values for ListSupportedInterfaceTypes. The
    /// second constructor lets a subclass supply its own map.
    /// </summary>
    private readonly InterfaceTypeMap _interfaceTypeMap;
    /// <summary>
    /// Serializes Connect and the Disconnect overloads. CancelConnect does not take this lock, so a
    /// cancel is not held back by a Connect that holds it.
    /// </summary>
    private readonly object _connectLock;
    private readonly Logger _logger;
    private string _brimetoId;
    private partial class ConnectionTypeMap
      : MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>
    {
    }
    /// <summary>
    /// Used in both directions: keys to values when disconnecting with a mode, values to keys when
    /// listing the supported modes.
    /// </summary>
    private class DisconnectModeMap
      : MappingTable<ProxySensor.DisconnectModeMap, DisconnectMode, DisconnectModeProxy>
    {
      protected override void Fill()
      {
        this.Add(DisconnectMode.KeepRunning, DisconnectModeProxy.DM_KeepRunning);
        this.Add(DisconnectMode.ShutDown, DisconnectModeProxy.DM_ShutDown);
        this.Add(DisconnectMode.RestartCommunication, DisconnectModeProxy.DM_RestartCommunication);
        this.Add(DisconnectMode.Restart, DisconnectModeProxy.DM_Restart);
      }
    }
    /// <summary>
    /// Native listener object whose callback turns a native connection state into a
    /// ConnectionStateChangedEventArgs. The sender of that event is the sensor set through
    /// SetSensor.
    /// </summary>
    private class ConnectionStateListenerBridge
      : IConnectionStateChangedListenerProxy, IListenerBridge<ConnectionStateChangedEventArgs>
    {
      /// <summary>
      /// Set by the ConnectionStateChanged add accessor, so raised events name the owning
      /// ProxySensor.
      /// </summary>
      private ISensor _sensor;
      private IEventInvokeQueue<ConnectionStateChangedEventArgs> _eventInvokeQueue;
      private EventHandler<ConnectionStateChangedEventArgs> _eventHandler;
      public void SetSensor(ISensor sensor)
      {
        this._sensor = sensor;
      }
      /// <summary>
      /// Drops the notification when no queue is assigned. The queue is read once into a local
      /// variable, so the null check and Enqueue use the same reference.
      /// </summary>
      public override void onConnectionStateChanged(ConnectionStateProxy state)
      {
        IEventInvokeQueue<ConnectionStateChangedEventArgs> eventInvokeQueue = EventInvokeQueue;
        if (eventInvokeQueue == null)
          return;
        eventInvokeQueue.Enqueue(new ConnectionStateChangedEventArgs(this._sensor, MappingTable<ConnectionStateMappingTable, ConnectionState, ConnectionStateProxy>.Map.ToConnectionState(state)));
      }
      public IEventInvokeQueue<ConnectionStateChangedEventArgs> EventInvokeQueue
      {
        get
        {
          return this._eventInvokeQueue;
        }
        set
        {
          this._eventInvokeQueue = value;
        }
      }
      public EventHandler<ConnectionStateChangedEventArgs> EventHandler
      {
        get
        {
          return this._eventHandler;
        }
        set
        {
          this._eventHandler = value;
        }
      }
    }
    /// <summary>
    /// Ten pairs. Parameter types outside this map are rejected by CreateConnectionParameter and
    /// skipped by ListSupportedConnectionParameterTypes.
    /// </summary>
    private class ConnectionParameterTypeMap
      : MappingTable<ProxySensor.ConnectionParameterTypeMap, ConnectionParameterType, ConnectionParameterTypeProxy>
    {
      protected override void Fill()
      {
        this.Add(ConnectionParameterType.PinSettings, ConnectionParameterTypeProxy.CPT_PinSettings);
        this.Add(ConnectionParameterType.PukSettings, ConnectionParameterTypeProxy.CPT_PukSettings);
        this.Add(ConnectionParameterType.DiagnosticSettings, ConnectionParameterTypeProxy.CPT_DiagnosticSettings);
        this.Add(ConnectionParameterType.RadioSettings, ConnectionParameterTypeProxy.CPT_RadioSettings);
        this.Add(ConnectionParameterType.SerialSettings, ConnectionParameterTypeProxy.CPT_SerialSettings);
        this.Add(ConnectionParameterType.TCPIPSettings, ConnectionParameterTypeProxy.CPT_TCPIPSettings);
        this.Add(ConnectionParameterType.WifiSettings, ConnectionParameterTypeProxy.CPT_WifiSettings);
        this.Add(ConnectionParameterType.USBSettings, ConnectionParameterTypeProxy.CPT_USBSettings);
        this.Add(ConnectionParameterType.BluetoothSettings, ConnectionParameterTypeProxy.CPT_BluetoothSettings);
        this.Add(ConnectionParameterType.SerialNumberSettings, ConnectionParameterTypeProxy.CPT_SerialNumberSettings);
      }
    }

    protected override Logger Logger
    {
      get
      {
        return this._logger;
      }
    }

    /// <summary>
    /// Asks the native sensor on every read; nothing is cached. GetInterface and
    /// ListSupportedInterfaceTypes require this to be Connected.
    /// </summary>
    public override ConnectionState ConnectionState
    {
      get
      {
        return MappingTable<ConnectionStateMappingTable, ConnectionState, ConnectionStateProxy>.Map.ToConnectionState(this._sensorProxy.getConnectionState());
      }
    }

    public string BrimetoId
    {
      get
      {
        return this._brimetoId;
      }
      set
      {
        this._brimetoId = value;
      }
    }

    /// <summary>
    /// After a handler is added, the bridge returned by GetListener is given this sensor, so the
    /// events it enqueues carry the right sender. Removing a handler leaves that sensor reference
    /// in place.
    /// </summary>
    public sealed override event EventHandler<ConnectionStateChangedEventArgs> ConnectionStateChanged
    {
      add
      {
        this._connectionStateListeners.Add(value);
        this._connectionStateListeners.GetListener().SetSensor(this);
      }
      remove
      {
        this._connectionStateListeners.Remove(value);
      }
    }

    /// <summary>
    /// Creates the native sensor at once and uses the shared default InterfaceTypeMap. The logger
    /// is named after the license name that the driver information reports.
    /// </summary>
    protected ProxySensor(IDriverProxy driverProxy)
    {
      this._driverProxy = driverProxy;
      this._interfaceDictionary = new Dictionary<Type, IBrasatecInterface>();
      this._interfaceTypeMap = MappingTable<InterfaceTypeMap, InterfaceType, BrasatecInterfaceTypeProxy>.Map;
      this._sensorProxy = this._driverProxy.createSensor();
      // The add and remove methods go through the null-checking helpers at the bottom of the
      // class, as in the other constructor.
      this._connectionStateListeners = new ListenerBridgeContainer<ConnectionStateChangedEventArgs, ProxySensor.ConnectionStateListenerBridge>(this, new Action<ProxySensor.ConnectionStateListenerBridge>(this.AddConnectionStateChangedListener), new Action<ProxySensor.ConnectionStateListenerBridge>(this.RemoveConnectionStateChangedListener));
      this._connectLock = new object();
      this._logger = new Logger(driverProxy.getDriverInformation().getLicenseName());
    }

    /// <summary>
    /// Same setup as the other constructor, except that the caller supplies the map used to
    /// translate native interface types.
    /// </summary>
    protected ProxySensor(IDriverProxy driverProxy, InterfaceTypeMap interfaceTypeMap)
    {
      this._driverProxy = driverProxy;
      this._interfaceDictionary = new Dictionary<Type, IBrasatecInterface>();
      this._sensorProxy = this._driverProxy.createSensor();
      this._interfaceTypeMap = interfaceTypeMap;
      this._connectionStateListeners = new ListenerBridgeContainer<ConnectionStateChangedEventArgs, ProxySensor.ConnectionStateListenerBridge>(this, new Action<ProxySensor.ConnectionStateListenerBridge>(this.AddConnectionStateChangedListener), new Action<ProxySensor.ConnectionStateListenerBridge>(this.RemoveConnectionStateChangedListener));
      this._connectLock = new object();
      this._logger = new Logger(driverProxy.getDriverInformation().getLicenseName());
    }

    /// <summary>
    /// This is an iterator, so the native list is fetched only when enumeration starts. Unlike the
    /// other list methods, it maps every native mode without first checking HasKeyForValue.
    /// </summary>
    public override IEnumerable<DisconnectMode> ListSupportedDisconnectModes()
    {
      foreach (DisconnectModeProxy modeProxy in this._sensorProxy.listSupportedDisconnectModes())
        yield return MappingTable<ProxySensor.DisconnectModeMap, DisconnectMode, DisconnectModeProxy>.Map.MapValueToKey(modeProxy);
    }

    /// <summary>
    /// Because of yield, both checks run only when enumeration starts, not when the method is
    /// called. A ConnectionType must be in ConnectionTypeMap and also be listed by the native
    /// sensor; failing either check throws the same ArgumentException. Native parameter types with
    /// no managed mapping are skipped.
    /// </summary>
    public override IEnumerable<ConnectionParameterType> ListSupportedConnectionParameterTypes(ConnectionType connectionType)
    {
      if (!MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>.Map.HasValueForKey(connectionType))
        throw new ArgumentException("Unsupported Connection Type");
      ConnectionTypeProxy connectionTypeProxy = MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>.Map.MapKeyToValue(connectionType);
      if (!this._sensorProxy.listSupportedConnectionTypes().Contains<ConnectionTypeProxy>(connectionTypeProxy))
        throw new ArgumentException("Unsupported Connection Type");
      foreach (ConnectionParameterTypeProxy parameterTypeProxy in this._sensorProxy.listSupportedConnectionParameterTypes(connectionTypeProxy))
      {
        if (MappingTable<ProxySensor.ConnectionParameterTypeMap, ConnectionParameterType, ConnectionParameterTypeProxy>.Map.HasKeyForValue(parameterTypeProxy))
          yield return MappingTable<ProxySensor.ConnectionParameterTypeMap, ConnectionParameterType, ConnectionParameterTypeProxy>.Map.MapValueToKey(parameterTypeProxy);
      }
    }

    /// <summary>
    /// Checks run in this order: the connection check throws, an unsupported type returns default,
    /// then the cache is checked under its lock. For example, the first
    /// GetInterface&lt;IBrasatecPower&gt;() builds a PowerSourceAccessor and caches it. Later calls
    /// return that same instance until a connect, cancel or disconnect clears the cache.
    /// </summary>
    public override T GetInterface<T>()
    {
      if (this.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();
      if (!this.IsSupported<T>())
        return default (T);
      // Building and inserting under one lock keeps two threads from each creating a wrapper and
      // both calling Add for the same key.
      lock (this._interfaceDictionary)
      {
        if (!this._interfaceDictionary.ContainsKey(typeof (T)))
        {
          if (typeof (T) == typeof (IBrasatecSensorProperties))
          {
            BrasatecSensorProperties brasatecSensorProperties = new BrasatecSensorProperties(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecSensorProperties));
            this._interfaceDictionary.Add(typeof (IBrasatecSensorProperties), brasatecSensorProperties);
            return (T) (object) brasatecSensorProperties;
          }
          if (typeof (T) == typeof (IBrasatecSensorName))
          {
            SensorNameAccessor sensor = new SensorNameAccessor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecSensorName));
            this._interfaceDictionary.Add(typeof (IBrasatecSensorName), sensor);
            return (T) (object) sensor;
          }
          if (typeof (T) == typeof (IBrasatecPower))
          {
            PowerSourceAccessor power = new PowerSourceAccessor(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecPower));
            this._interfaceDictionary.Add(typeof (IBrasatecPower), power);
            return (T) (object) power;
          }
          if (typeof (T) == typeof (IBrasatecCalibration))
          {
            BrasatecCalibration brasatecCalibration = new BrasatecCalibration(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecCalibration));
            this._interfaceDictionary.Add(typeof (IBrasatecCalibration), brasatecCalibration);
            return (T) (object) brasatecCalibration;
          }
          if (typeof (T) == typeof (IBrasatecSubscriptions))
          {
            BrasatecSubscriptions brasatecSubscriptions = new BrasatecSubscriptions(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecSubscriptions));
            this._interfaceDictionary.Add(typeof (IBrasatecSubscriptions), brasatecSubscriptions);
            return (T) (object) brasatecSubscriptions;
          }
          if (typeof (T) == typeof (IBrasatecDiagnostics))
          {
            App.BrasatecDriver.BrasatecDiagnostics brasatecDiagnosticsImplementation = new App.BrasatecDriver.BrasatecDiagnostics(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecDiagnostics));
            this._interfaceDictionary.Add(typeof (IBrasatecDiagnostics), brasatecDiagnosticsImplementation);
            return (T) (object) brasatecDiagnosticsImplementation;
          }
          // The managed type IBrasatecFirmwareUpdateBeta is backed by the native
          // IT_BrasatecFirmwareUpdate interface.
          if (typeof (T) == typeof (IBrasatecFirmwareUpdateBeta))
          {
            FirmwareUpdater firmwareUpdateImplementation = new FirmwareUpdater(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecFirmwareUpdate));
            this._interfaceDictionary.Add(typeof (IBrasatecFirmwareUpdateBeta), firmwareUpdateImplementation);
            return (T) (object) firmwareUpdateImplementation;
          }
          if (typeof (T) == typeof (IBrasatecAuthentication))
          {
            BrasatecAuthenticationAdapter brasatecAuthentication = new BrasatecAuthenticationAdapter(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecAuthentication));
            this._interfaceDictionary.Add(typeof (IBrasatecAuthentication), brasatecAuthentication);
            return (T) (object) brasatecAuthentication;
          }
          if (typeof (T) == typeof (IBrasatecStartupConfiguration))
          {
            BrasatecStartupConfiguration brasatecStartupConfigurationImpl = new BrasatecStartupConfiguration(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecStartupConfiguration));
            this._interfaceDictionary.Add(typeof (IBrasatecStartupConfiguration), brasatecStartupConfigurationImpl);
            return (T) (object) brasatecStartupConfigurationImpl;
          }
          if (typeof (T) == typeof (IBrasatecWifiConfiguration))
          {
            SensorWifiConfiguration wifiConfigurationImpl = new SensorWifiConfiguration(this, this._sensorProxy.getInterface(BrasatecInterfaceTypeProxy.IT_BrasatecWifiConfiguration));
            this._interfaceDictionary.Add(typeof (IBrasatecWifiConfiguration), wifiConfigurationImpl);
            return (T) (object) wifiConfigurationImpl;
          }
          // Caches null for a type IsSupported accepted but no branch above handles, so repeat
          // requests skip the branches.
          this._interfaceDictionary.Add(typeof (T), null);
          return default (T);
        }
        else
          return (T) (object) this._interfaceDictionary[typeof (T)];
      }
    }

    /// <summary>
    /// This is an iterator, so the connection check runs when enumeration starts, not at the call.
    /// Native interface types missing from _interfaceTypeMap are skipped.
    /// </summary>
    public override IEnumerable<InterfaceType> ListSupportedInterfaceTypes()
    {
      if (this.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();
      foreach (BrasatecInterfaceTypeProxy typeProxy in (IEnumerable<BrasatecInterfaceTypeProxy>) this._sensorProxy.listSupportedInterfaces())
      {
        if (this._interfaceTypeMap.HasKeyForValue(typeProxy))
          yield return this._interfaceTypeMap.MapValueToKey(typeProxy);
      }
    }

    /// <summary>
    /// Needs no connection. Native connection types with no managed mapping are skipped rather than
    /// throwing.
    /// </summary>
    public override IEnumerable<ConnectionType> ListSupportedConnectionTypes()
    {
      foreach (ConnectionTypeProxy connectionTypeProxy in this._sensorProxy.listSupportedConnectionTypes())
      {
        if (MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>.Map.HasKeyForValue(connectionTypeProxy))
          yield return MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>.Map.MapValueToKey(connectionTypeProxy);
      }
    }

    /// <summary>
    /// Only the disposing path releases the native sensor. After that, _sensorProxy is null and the
    /// listener helpers become no-ops.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      if (disposing)
      {
        this._driverProxy.destroySensor(this._sensorProxy);
        this._sensorProxy = null;
      }
    }

    /// <summary>
    /// Checks the managed type against ConnectionParameterTypeMap before asking the native sensor
    /// for a parameter. The native result is passed through WrapConnectionParameter.
    /// </summary>
    public override IConnectionParameter CreateConnectionParameter(ConnectionParameterType connectionParameterType)
    {
      if (!MappingTable<ProxySensor.ConnectionParameterTypeMap, ConnectionParameterType, ConnectionParameterTypeProxy>.Map.HasValueForKey(connectionParameterType))
        throw new ArgumentException("Unsupported Connection Parameter type", "connectionParameterType");
      ConnectionParameterTypeProxy connectionParameterTypeProxy = MappingTable<ProxySensor.ConnectionParameterTypeMap, ConnectionParameterType, ConnectionParameterTypeProxy>.Map.MapKeyToValue(connectionParameterType);
      return this.WrapConnectionParameter(this._sensorProxy.createConnectionParameter(connectionParameterTypeProxy));
    }

    /// <summary>
    /// The cache is cleared first, so wrappers bound to an earlier connection are not handed out. A
    /// null settings argument throws in CreateConnectionParameter's sibling
    /// CreateConnectionSettingsProxy before any native call. ConnectionSettings is recorded only
    /// after connect returns, so if connect throws, the previous value stays.
    /// </summary>
    public override void Connect(ConnectionSettings connectionSettings)
    {
      lock (this._connectLock)
      {
        lock (this._interfaceDictionary)
        {
          this._interfaceDictionary.Clear();
        }
        this._connectionSettingsProxy = ProxySensor.CreateConnectionSettingsProxy(connectionSettings);
        this._sensorProxy.connect(this._connectionSettingsProxy);
        this.ConnectionSettings = connectionSettings;
      }
    }

    /// <summary>
    /// Converts managed settings into a native settings object. Every parameter must expose its
    /// native object through IProxyObjectHolder; any other implementation throws ArgumentException,
    /// and no settings proxy is built.
    /// </summary>
    private static ConnectionSettingsProxy CreateConnectionSettingsProxy(ConnectionSettings connectionSettings)
    {
      if (connectionSettings == null)
        throw new ArgumentNullException("connectionSettings");
      ConnectionTypeProxy connectionTypeProxy = MappingTable<ProxySensor.ConnectionTypeMap, ConnectionType, ConnectionTypeProxy>.Map.MapKeyToValue(connectionSettings.ConnectionType);
      IConnectionParameterVector parameterVector = new IConnectionParameterVector();
      foreach (IConnectionParameter connectionParameter in connectionSettings.ConnectionParameters)
      {
        IProxyObjectHolder<IConnectionParameterProxy> proxyObjectHolder = connectionParameter as IProxyObjectHolder<IConnectionParameterProxy>;
        if (proxyObjectHolder != null)
          parameterVector.Add(proxyObjectHolder.ProxyObject);
        else
          throw new ArgumentException("Unknown Connection Parameter Subclass");
      }
      // With zero parameters, for example when only a connection type is given, the constructor
      // that takes just the type is used instead of passing an empty vector.
      if (parameterVector.Count > 0)
        return new ConnectionSettingsProxy(connectionTypeProxy, parameterVector);
      return new ConnectionSettingsProxy(connectionTypeProxy);
    }

    /// <summary>
    /// Takes only the dictionary lock, not _connectLock, so it can run while Connect or Disconnect
    /// holds that lock.
    /// </summary>
    public override void CancelConnect()
    {
      lock (this._interfaceDictionary)
      {
        this._interfaceDictionary.Clear();
      }
      this._sensorProxy.cancelConnect();
    }

    /// <summary>
    /// The cache is cleared inside _connectLock before the native disconnect, so no wrapper from
    /// the closing connection is returned afterwards.
    /// </summary>
    public override void Disconnect()
    {
      lock (this._connectLock)
      {
        lock (this._interfaceDictionary)
        {
          this._interfaceDictionary.Clear();
        }
        this._sensorProxy.disconnect();
      }
    }

    /// <summary>
    /// Same sequence as the parameterless overload. The mode is translated through
    /// DisconnectModeMap before the native call.
    /// </summary>
    public override void Disconnect(DisconnectMode disconnectMode)
    {
      lock (this._connectLock)
      {
        lock (this._interfaceDictionary)
        {
          this._interfaceDictionary.Clear();
        }
        this._sensorProxy.disconnect(MappingTable<ProxySensor.DisconnectModeMap, DisconnectMode, DisconnectModeProxy>.Map.MapKeyToValue(disconnectMode));
      }
    }

    /// <summary>
    /// Does nothing after Dispose has nulled the native sensor, so handlers can still be added
    /// without an exception.
    /// </summary>
    private void AddConnectionStateChangedListener(ProxySensor.ConnectionStateListenerBridge listener)
    {
      if (this._sensorProxy == null)
        return;
      this._sensorProxy.addConnectionStateChangedListener(listener);
    }

    /// <summary>
    /// Does nothing after Dispose, matching the add helper.
    /// </summary>
    private void RemoveConnectionStateChangedListener(ProxySensor.ConnectionStateListenerBridge listener)
    {
      if (this._sensorProxy == null)
        return;
      this._sensorProxy.removeConnectionStateChangedListener(listener);
    }
  }
}

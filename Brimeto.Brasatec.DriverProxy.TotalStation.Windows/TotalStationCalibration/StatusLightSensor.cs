/*
 * Adapts a native status-light proxy to the BrasatecStatusLightBase API. Each public operation
 * first requires the sensor connection to be open, then translates light types and states between
 * managed values and their proxy counterparts through two nested mapping tables. Reads turn proxy
 * configurations into StatusLightConfiguration objects. Writes build a fresh proxy configuration
 * for each managed entry, collect them in a StatusLightConfigurationVector and pass that to the
 * proxy in one call.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.StatusLight;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.StatusLight;

namespace TotalStationCalibration
{
  internal class StatusLightSensor : BrasatecStatusLightBase
  {
    /// <summary>
    /// Read only for its ConnectionState; the constructor takes a CachingSensor and stores it under
    /// this type.
    /// </summary>
    private readonly ProxySensor proxySensor;
    private readonly IBrasatecStatusLightProxy proxy;
    public StatusLightSensor(CachingSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
    {
      this.proxySensor = proxySensor;
      // The check runs before the proxy handle is obtained, so no instance is built over a closed
      // connection; every later method repeats the check on its own.
      if (this.proxySensor.ConnectionState != ConnectionState.Open) throw new NotConnectedException();

      this.proxy = IBrasatecStatusLightProxy.getBrasatecStatusLight(interfaceProxy);
    }

    public override IEnumerable<IStatusLightConfiguration> GetStatusLightConfiguration()
    {
      if (proxySensor.ConnectionState != ConnectionState.Open) throw new NotConnectedException();

      // The proxy call runs now, but the select is deferred, so each configuration is mapped only
      // when the caller enumerates the result.
      return (from configuration in proxy.getStatusLightConfiguration() select GetBrasatecStatusLightConfiguration(configuration));
    }

    public override IEnumerable<StatusLightType> ListSupportedStatusLightTypes()
    {
      if (proxySensor.ConnectionState != ConnectionState.Open) throw new NotConnectedException();

      var vector = proxy.listSupportedStatusLightTypes();
      // Proxy values map back to managed types lazily, as items are enumerated.
      return vector.Select(supportedStatusLightType => MappingTable<StatusLightTypeMap, StatusLightType, StatusLightTypeProxy>.Map.MapValueToKey(supportedStatusLightType));
    }

    public override IStatusLightConfiguration CreateStatusLightConfiguration(StatusLightType type)
    {
      if (proxySensor.ConnectionState != ConnectionState.Open) throw new NotConnectedException();

      // The managed type is mapped to its proxy value for the call, and the returned proxy is
      // converted back, so the caller also gets the states that light supports.
      IStatusLightConfigurationProxy brasatecStatusLightConfigurationProxy = proxy.createStatusLightConfiguration(MappingTable<StatusLightTypeMap, StatusLightType, StatusLightTypeProxy>.Map.MapKeyToValue(type));

      return GetBrasatecStatusLightConfiguration(brasatecStatusLightConfigurationProxy);
    }

    public override void SetStatusLightConfiguration(IEnumerable<IStatusLightConfiguration> statusLightConfiguration)
    {
      if (proxySensor.ConnectionState != ConnectionState.Open) throw new NotConnectedException();

      // The query is deferred and runs inside the foreach below, creating one proxy configuration
      // per input entry; an empty input sends an empty vector.
      IEnumerable<IStatusLightConfigurationProxy> enumerable = from configuration in statusLightConfiguration select GetBrasatecStatusLightConfigurationProxy(configuration);
      var vector = new StatusLightConfigurationVector();
      foreach (IStatusLightConfigurationProxy configurationProxy in enumerable)
          vector.Add(configurationProxy);
      proxy.setStatusLightConfiguration(vector);
    }

    /// <summary>
    /// Gets the BRASATEC status light configuration proxy for the given configuration
    /// </summary>
    /// <param name="configuration">The configuration.</param>
    /// <returns>returns a BRASATEC status light configuration</returns>
    private IStatusLightConfigurationProxy GetBrasatecStatusLightConfigurationProxy(IStatusLightConfiguration configuration)
    {
      return this.GetBrasatecStatusLightConfigurationProxy(configuration, this.proxy);
    }

    /// <summary>
    /// A new proxy configuration is always created for the light type, and only its state and
    /// brightness are copied from the managed object; the managed list of supported states is not
    /// carried over.
    /// </summary>
    private IStatusLightConfigurationProxy GetBrasatecStatusLightConfigurationProxy(IStatusLightConfiguration config, IBrasatecStatusLightProxy interfaceProxy)
    {
      IStatusLightConfigurationProxy brasatecStatusLightConfigurationProxy = interfaceProxy.createStatusLightConfiguration(MappingTable<StatusLightTypeMap, StatusLightType, StatusLightTypeProxy>.Map.MapKeyToValue(config.LightType));
      brasatecStatusLightConfigurationProxy.setLightState(MappingTable<StatusLightStateMap, StatusLightState, StatusLightStateProxy>.Map.MapKeyToValue(config.LightState));
      brasatecStatusLightConfigurationProxy.setBrightness(config.Brightness);
      return brasatecStatusLightConfigurationProxy;
    }

    private IStatusLightConfiguration GetBrasatecStatusLightConfiguration(IStatusLightConfigurationProxy proxy)
    {
      StatusLightStateVector statusLightStateVector = proxy.listSupportedStatusLightStates();
      List<StatusLightState> list = new List<StatusLightState>();
      // GetSize returns an unsigned count, which is widened through ulong to long so the int index
      // compares against it; a size of 3 reads items 0, 1 and 2.
      for (int i = 0; i < (long)(ulong)statusLightStateVector.GetSize(); ++i)
        list.Add(MappingTable<StatusLightStateMap, StatusLightState, StatusLightStateProxy>.Map.MapValueToKey(statusLightStateVector.getitem(i)));
      // Arguments are passed in the order type, brightness, current state, supported states.
      return new StatusLightConfiguration(MappingTable<StatusLightTypeMap, StatusLightType, StatusLightTypeProxy>.Map.MapValueToKey(proxy.getLightType()), proxy.getBrightness(), MappingTable<StatusLightStateMap, StatusLightState, StatusLightStateProxy>.Map.MapValueToKey(proxy.getLightState()), list);
    }

    /// <summary>
    /// Pairs each of the four managed light types with its proxy counterpart; conversions use
    /// MapKeyToValue for managed to proxy and MapValueToKey for proxy to managed.
    /// </summary>
    private class StatusLightTypeMap : MappingTable<StatusLightTypeMap, StatusLightType, StatusLightTypeProxy>
    {
      protected override void Fill()
      {
        this.Add(StatusLightType.GreenLED, StatusLightTypeProxy.GreenLED);
        this.Add(StatusLightType.RedLED, StatusLightTypeProxy.RedLED);
        this.Add(StatusLightType.BlueLED, StatusLightTypeProxy.BlueLED);
        this.Add(StatusLightType.WhiteLED, StatusLightTypeProxy.WhiteLED);
      }
    }

    /// <summary>
    /// Pairs each of the seven managed light states one-to-one with its proxy counterpart, used in
    /// both directions.
    /// </summary>
    private class StatusLightStateMap : MappingTable<StatusLightStateMap, StatusLightState, StatusLightStateProxy>
    {
      protected override void Fill()
      {
        this.Add(StatusLightState.Off, StatusLightStateProxy.Off);
        this.Add(StatusLightState.On, StatusLightStateProxy.On);
        this.Add(StatusLightState.Slow, StatusLightStateProxy.Slow);
        this.Add(StatusLightState.Fast, StatusLightStateProxy.Fast);
        this.Add(StatusLightState.FastIfLocked, StatusLightStateProxy.FastIfLocked);
        this.Add(StatusLightState.OnIfLocked, StatusLightStateProxy.OnIfLocked);
        this.Add(StatusLightState.OnIfUnLocked, StatusLightStateProxy.OnIfUnLocked);
      }
    }
  }
}

/*
 * Exposes the native power interface as managed objects. The constructor gets the power proxy from
 * the interface proxy and binds the power-source-changed event to a listener bridge container that
 * calls the proxy's add and remove listener methods. Both direct reads and change events pass
 * native power-source proxies through ConvertPowerSource, which picks a managed type from the
 * reported source type and translates state enums through the private mapping tables. The
 * constructor, CurrentPowerSource and GetPowerSources throw NotConnectedException when the sensor
 * is not connected. Change notifications are enqueued on the bridge's event invoke queue, not
 * raised directly.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Power;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces;
using Brimeto.Brasatec.Interfaces.Power;

namespace App.BrasatecDriver
{
  internal class PowerSourceAccessor : BrasatecPowerBase
  {
    private readonly ProxySensor m_ProxySensor;
    private IBrasatecPowerProxy m_BrasatecPowerProxy;
    private ListenerBridgeContainer<PowerSourceEventArgs, PowerSourceListener> m_CurrentPowerSourceChangedListenerBridgeContainer;

    public PowerSourceAccessor(ProxySensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
    {
      m_ProxySensor = proxySensor;
      // The check runs before the power proxy is obtained, so an accessor cannot be built for a
      // disconnected sensor.
      if(m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      m_BrasatecPowerProxy = IBrasatecPowerProxy.getBrasatecPower(interfaceProxy);
      m_CurrentPowerSourceChangedListenerBridgeContainer = new ListenerBridgeContainer<
        PowerSourceEventArgs, 
        PowerSourceListener>(proxySensor, m_BrasatecPowerProxy.addCurrentPowerSourceChangedListener, m_BrasatecPowerProxy.removeCurrentPowerSourceChangedListener);
    }


    public override IPowerSource CurrentPowerSource
    {
      get
      {
        if (m_ProxySensor.ConnectionState != ConnectionState.Connected)
          throw new NotConnectedException();

        // Every read queries the native side again, stores the converted source through the base
        // setter, then returns what the base getter gives back.
        base.CurrentPowerSource = ConvertPowerSource(m_BrasatecPowerProxy.getCurrentPowersource());
        return base.CurrentPowerSource;
      }
    }

    /// <summary>
    /// The native source type selects the managed class. Each map's Add pairs a managed key with a
    /// proxy value, so MapValueToKey goes from proxy to managed; for example, BCS_Charging becomes
    /// BatteryChargingState.Charging. Any source type not listed throws
    /// ArgumentOutOfRangeException.
    /// </summary>
    private static IPowerSource ConvertPowerSource(IPowerSourceProxy powerSourceProxy)
    {
      switch (powerSourceProxy.getPowerSourceType())
      {
        case PowerSourceTypeProxy.PST_InternalBattery:
          var internalBattery = IPowerSourceProxy.getInternalBattery(powerSourceProxy);
          return new InternalBattery("Internal Battery", internalBattery.getLevel(),
            BatteryChargingStateMap.Map.MapValueToKey(internalBattery.getBatteryChargingState()),
            BatteryStateMap.Map.MapValueToKey(internalBattery.getBatteryState()));
        case PowerSourceTypeProxy.PST_RadioBattery:
          var radioBattery = IPowerSourceProxy.getRadioBattery(powerSourceProxy);
          return new RadioBattery("Radio Battery", radioBattery.getLevel(),
            BatteryChargingStateMap.Map.MapValueToKey(radioBattery.getBatteryChargingState()),
            BatteryStateMap.Map.MapValueToKey(radioBattery.getBatteryState()));
        case PowerSourceTypeProxy.PST_ExternalPower:
          var externalPower = IPowerSourceProxy.getExternalPower(powerSourceProxy);
          return new ExternalPower("External Power", ExternalPowerStateMap.Map.MapValueToKey(externalPower.getExternalPowerState()));
        default:
          throw new ArgumentOutOfRangeException();
      }
    }

    #region Add/Remove

    public override event EventHandler<PowerSourceEventArgs> CurrentPowerSourceChanged
    {
      add { m_CurrentPowerSourceChangedListenerBridgeContainer.Add(value); }
      remove { m_CurrentPowerSourceChangedListenerBridgeContainer.Remove(value); }
    }

    #endregion

    #region Get

    public override IEnumerable<TPowerSource> GetPowerSources<TPowerSource>()
    {
      if(m_ProxySensor.ConnectionState != ConnectionState.Connected)
        throw new NotConnectedException();

      // ToList converts every source eagerly, right after the connection check, so an unknown
      // source type throws here rather than during later enumeration. OfType then filters the list
      // to the requested type; asking for RadioBattery yields only RadioBattery instances.
      return m_BrasatecPowerProxy.getPowerSources().Select(ConvertPowerSource).ToList().OfType<TPowerSource>();
    }

    #endregion
    #region Bridges

    /// <summary>
    /// Lookups run from the proxy value back to the managed key. Internal and radio batteries share
    /// this table and BatteryStateMap.
    /// </summary>
    private class BatteryChargingStateMap : MappingTable<BatteryChargingStateMap, BatteryChargingState, BatteryChargingStateProxy>
    {
      protected override void Fill()
      {
        Add(BatteryChargingState.NotSupported, BatteryChargingStateProxy.BCS_NotSupported);
        Add(BatteryChargingState.Charging, BatteryChargingStateProxy.BCS_Charging);
        Add(BatteryChargingState.NotCharging, BatteryChargingStateProxy.BCS_NotCharging);
      }
    }

    private class BatteryStateMap : MappingTable<BatteryStateMap, BatteryState, BatteryStateProxy>
    {
      protected override void Fill()
      {
        Add(BatteryState.Unknown, BatteryStateProxy.BS_Unknown);
        Add(BatteryState.Ok, BatteryStateProxy.BS_Ok);
        Add(BatteryState.Low, BatteryStateProxy.BS_Low);
        Add(BatteryState.Critical, BatteryStateProxy.BS_Critical);
      }
    }

    private class ExternalPowerStateMap : MappingTable<ExternalPowerStateMap, ExternalPowerState, ExternalPowerStateProxy>
    {
      protected override void Fill()
      {
        Add(ExternalPowerState.Unknown, ExternalPowerStateProxy.EPS_Unknown);
        Add(ExternalPowerState.Ok, ExternalPowerStateProxy.EPS_Ok);
        Add(ExternalPowerState.Critical, ExternalPowerStateProxy.EPS_Critical);
      }
    }

    private class PowerSourceListener : ICurrentPowerSourceChangedListenerProxy, IListenerBridge<PowerSourceEventArgs>
    {
      public IEventInvokeQueue<PowerSourceEventArgs> EventInvokeQueue { get; set; }
      public EventHandler<PowerSourceEventArgs> EventHandler { get; set; }

      /// <summary>
      /// Does nothing until the container has set EventInvokeQueue. Otherwise it converts the
      /// event's power source with the same rules as direct reads and enqueues the args, leaving
      /// EventHandler to the queue.
      /// </summary>
      public override void onCurrentPowerSourceChanged(PowerSourceEventProxy powerSourceEvent)
      {
        if (EventInvokeQueue == null)
          return;
        EventInvokeQueue.Enqueue(new PowerSourceEventArgs(ConvertPowerSource(powerSourceEvent.getPowerSource())));
      }
    }

    #endregion
  }
}

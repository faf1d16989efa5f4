/*
 * Exposes the GSM dial settings of a correction data source, keeping a local copy in the base
 * class and passing every write made through an overridden setter on to the wrapped proxy. The
 * constructor hands the proxy's supported formats to the base, stores the proxy, reads its current
 * values, and then wires dial-in status events through a listener bridge container. The nested
 * listener converts native status callbacks into event arguments using a status mapping table and
 * queues them for dispatch.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
  internal class GsmDialSettings : CorrectionDataSourceGSMInternalSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
  {
    private readonly ListenerBridgeContainer<DialInStatusChangedEventArgs, DialInStatusListener> m_dialInStatusListenerContainer;

    public GsmDialSettings(SensorBase proxySensor, ICorrectionDataSourceProxy proxyObject) 
      : base(CorrectionFormatTable.EnumerateSupportedFormats(ICorrectionDataSourceProxy.getCorrectionDataSourceAdvanced(proxyObject)))
    {
      // This assignment must come before UpdateFromProxy and the container setup, because
      // ProxyObjectInternal reads ProxyObject.
      ProxyObject = proxyObject;

      UpdateFromProxy();

      // Subscribing to and unsubscribing from DialInStatusChanged go through this container, which
      // is given the proxy's add and remove listener methods.
      m_dialInStatusListenerContainer = new ListenerBridgeContainer<DialInStatusChangedEventArgs, DialInStatusListener>(
        proxySensor, 
        ProxyObjectInternal.addDialInStatusListener, 
        ProxyObjectInternal.removeDialInStatusListener);
    }

    public override event System.EventHandler<DialInStatusChangedEventArgs> DialInStatusChanged
    {
      add { m_dialInStatusListenerContainer.Add(value); }
      remove { m_dialInStatusListenerContainer.Remove(value); }
    }

    public override string DialCommand
    {
      get { return base.DialCommand; }
      // The base keeps the value as given, including null, while the proxy receives an empty
      // string in place of null; the other string setters follow the same rule.
      set { base.DialCommand = value; ProxyObjectInternal.setDialCommand(value ?? string.Empty);  }
    }

    public override string DialInNumber
    {
      get { return base.DialInNumber; }
      set { base.DialInNumber = value; ProxyObjectInternal.setDialInNumber(value ?? string.Empty); }
    }

    public override string DialInitCommand
    {
      get { return base.DialInitCommand; }
      set { base.DialInitCommand = value; ProxyObjectInternal.setDialInitCommand(value ?? string.Empty);  }
    }

    public override CorrectionDataFormat DataFormat
    {
      get { return base.DataFormat; }
      // The value is translated to its proxy counterpart through the correction format table
      // before it is sent.
      set { base.DataFormat = value; ProxyObjectInternal.setDataFormat(CorrectionFormatTable.Map.MapKeyToValue(value)); }
    }

    private ICorrectionDataSourceGSMInternalSettingsProxy ProxyObjectInternal
    {
      get { return ICorrectionDataSourceProxy.getCorrectionDataSourceGSMInternalSettings(ProxyObject); }
    }

    private static ICorrectionDataSourceGSMInternalSettingsProxy ProxyObjectSdkStatic(ICorrectionDataSourceProxy proxyObject)
    {
      return ICorrectionDataSourceProxy.getCorrectionDataSourceGSMInternalSettings(proxyObject);
    }

    public ICorrectionDataSourceProxy ProxyObject { get; private set; }

    /// <summary>
    /// This writes directly to the base properties, so refreshing from the proxy does not run the
    /// overridden setters and send the same values back to the proxy.
    /// </summary>
    public void UpdateFromProxy()
    {
      base.DataFormat = CorrectionFormatTable.Map.MapValueToKey(ProxyObjectInternal.getDataFormat());
      base.DialInNumber = ProxyObjectInternal.getDialInNumber();
      base.DialCommand = ProxyObjectInternal.getDialCommand();
      base.DialInitCommand = ProxyObjectInternal.getDialInitCommand();
    }

    private class DialStatusMap : MappingTable<DialStatusMap, GSMModemDialStatus, GSMModemDialStatusProxy>
    {
      protected override void Fill()
      {
        Add(GSMModemDialStatus.Prepare, GSMModemDialStatusProxy.GSMModem_Prepare);
        Add(GSMModemDialStatus.Init, GSMModemDialStatusProxy.GSMModem_Init);
        Add(GSMModemDialStatus.Connected, GSMModemDialStatusProxy.GSMModem_Connected);
        Add(GSMModemDialStatus.HangingUp, GSMModemDialStatusProxy.GSMModem_HangingUp);
        Add(GSMModemDialStatus.Dialing, GSMModemDialStatusProxy.GSMModem_Dialing);
        Add(GSMModemDialStatus.CheckPin, GSMModemDialStatusProxy.GSMModem_CheckPin);
        Add(GSMModemDialStatus.CheckNetWork, GSMModemDialStatusProxy.GSMModem_CheckNetWork);
      }
    }

    private class DialInStatusListener : IDialInStatusListenerProxy, IListenerBridge<DialInStatusChangedEventArgs>
    {
      public IEventInvokeQueue<DialInStatusChangedEventArgs> EventInvokeQueue { get; set; }

      public override void onDialInStatusChanged(DialInStatusUpdateProxy dialInStatusUpdate)
      {
        // The property is copied to a local, so a change to it between the null check and Enqueue
        // cannot cause a null dereference.
        var invokeQueue = EventInvokeQueue;
        if (invokeQueue == null)
        {
          return;
        }

        // The proxy status is mapped back to the driver status enum, and the event is queued
        // rather than raised directly.
        invokeQueue.Enqueue(new DialInStatusChangedEventArgs(DialStatusMap.Map.MapValueToKey(dialInStatusUpdate.getStatus())));
      }

      public System.EventHandler<DialInStatusChangedEventArgs> EventHandler { get; set; }
    }
  }
}

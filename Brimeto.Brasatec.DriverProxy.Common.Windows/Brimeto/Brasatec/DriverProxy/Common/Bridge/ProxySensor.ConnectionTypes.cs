using System;
using App.BrasatecDriver;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge
{
  /// <summary>
  /// The rest of ProxySensor: the connection type table and the wrapping of a native connection
  /// parameter into the managed parameter class of its type.
  /// </summary>
  public abstract partial class ProxySensor
  {
    private partial class ConnectionTypeMap
    {
      /// <summary>
      /// Each managed connection type that the native layer knows maps to one native type; native
      /// types without a managed counterpart are filtered out by ListSupportedConnectionTypes.
      /// </summary>
      protected override void Fill()
      {
        this.Add(ConnectionType.Bluetooth, ConnectionTypeProxy.CT_BLUETOOTH);
        this.Add(ConnectionType.Wifi, ConnectionTypeProxy.CT_WIFI);
        this.Add(ConnectionType.TCPIP, ConnectionTypeProxy.CT_TCPIP);
        this.Add(ConnectionType.USBDirect, ConnectionTypeProxy.CT_USB);
        this.Add(ConnectionType.Serial, ConnectionTypeProxy.CT_SERIAL);
        this.Add(ConnectionType.LocalRadio, ConnectionTypeProxy.CT_RADIO);
      }
    }

    /// <summary>
    /// Wraps a native connection parameter in the managed class of its type; the result holds the
    /// native proxy, so Connect can hand it back to the driver.
    /// </summary>
    private IConnectionParameter WrapConnectionParameter(IConnectionParameterProxy proxy)
    {
      if (proxy == null)
        return null;
      switch (proxy.getConnectionParameterType())
      {
        case ConnectionParameterTypeProxy.CPT_PinSettings:
          return new PinConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_PukSettings:
          return new PukConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_DiagnosticSettings:
          return new DiagnosticConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_RadioSettings:
          return new RadioConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_SerialSettings:
          return new SerialSettingsAdapter(proxy);
        case ConnectionParameterTypeProxy.CPT_TCPIPSettings:
          return new IpConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_WifiSettings:
          return new WifiSettingsAdapter(proxy);
        case ConnectionParameterTypeProxy.CPT_USBSettings:
          return new UsbSettingsAdapter(proxy);
        case ConnectionParameterTypeProxy.CPT_BluetoothSettings:
          return new BluetoothConnectionParameter(proxy);
        case ConnectionParameterTypeProxy.CPT_SerialNumberSettings:
          return new SerialNumberConnectionParameter(proxy);
        default:
          throw new ArgumentException("Unsupported Connection Parameter type", "proxy");
      }
    }
  }
}

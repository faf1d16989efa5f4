/*
 * Keeps a local copy of an SSID Wi-Fi parameter backed by its proxy. The value is read from the
 * proxy at construction and on UpdateFromProxy, and the setter writes to both the copy and the
 * proxy.
 */
using System;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace App.BrasatecDriver
{
	internal class WifiSsidParameter : IWifiParameterSSID, IProxyObjectHolder<IWifiParameterProxy>
	{
		private string _ssid;
		private readonly IWifiParameterSSIDProxy _proxyObject;

		public WifiSsidParameter(IWifiParameterSSIDProxy proxyObject)
		{
			this._proxyObject = proxyObject;
			this.UpdateFromProxy();
		}

		public IWifiParameterSSIDProxy Proxy
		{
			get { return this._proxyObject; }
		}

		public void UpdateFromProxy()
		{
			this._ssid = this.Proxy.getSSID();
		}

		public WifiParameterType Type
		{
			get { return WifiParameterType.SSID; }
		}

		public string SSID
		{
			get { return this._ssid; }
			set
			{
				// The copy is updated before the proxy call, so it already holds the new value if
				// setSSID throws.
				this._ssid = value;
				this.Proxy.setSSID(value);
			}
		}

		IWifiParameterProxy IProxyObjectHolder<IWifiParameterProxy>.ProxyObject
		{
			get { return this.Proxy; }
		}
	}
}

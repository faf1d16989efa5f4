/*
 * Presents an IButtonListenerProxy as an IButtonListener: each display-side button event is
 * translated with ButtonTypeMapping's MapKeyToValue and passed to the matching proxy callback. It
 * is the reverse of ButtonListenerProxy and exposes the wrapped proxy through ProxyObject.
 */
using System.Runtime;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	internal class ProxyButtonListener : IButtonListener, IProxyObjectHolder<IButtonListenerProxy>
	{
		private readonly IButtonListenerProxy proxy;

		public ProxyButtonListener(IButtonListenerProxy proxyObject)
		{
			proxy = proxyObject;
		}

		/// <summary>
		/// The call goes through the ProxyObject property rather than the field; both return the
		/// instance given to the constructor.
		/// </summary>
		public void OnButtonDown(Brimeto.Brasatec.Interfaces.Display.ButtonType type)
		{
			ProxyObject.onButtonDown(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}

		public void OnButtonLongPressed(Brimeto.Brasatec.Interfaces.Display.ButtonType type)
		{
			ProxyObject.onButtonLongPressed(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}

		public void OnButtonUp(Brimeto.Brasatec.Interfaces.Display.ButtonType type)
		{
			ProxyObject.onButtonUp(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}

		public IButtonListenerProxy ProxyObject
		{
			get
			{
				return proxy;
			}
		}

		/// <summary>
		/// Nothing is cached from the proxy, so there is nothing to refresh.
		/// </summary>
		public void UpdateFromProxy()
		{
		}
	}
}

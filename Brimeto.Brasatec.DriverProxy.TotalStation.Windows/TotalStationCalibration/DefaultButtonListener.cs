using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	/// <summary>
	/// The instrument's own button handling as a managed listener: each button event is passed on
	/// to the native default listener, so a caller that restores the default gets the instrument's
	/// behaviour back.
	/// </summary>
	internal class DefaultButtonListener : IButtonListener
	{
		public DefaultButtonListener(IButtonListenerProxy proxyObject)
		{
			ProxyObject = proxyObject;
		}

		public IButtonListenerProxy ProxyObject { get; private set; }

		public void OnButtonDown(ButtonType type)
		{
			ProxyObject.onButtonDown(MappingTable<ButtonTypeMapping, ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}

		public void OnButtonLongPressed(ButtonType type)
		{
			ProxyObject.onButtonLongPressed(MappingTable<ButtonTypeMapping, ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}

		public void OnButtonUp(ButtonType type)
		{
			ProxyObject.onButtonUp(MappingTable<ButtonTypeMapping, ButtonType, ButtonTypeProxy>.Map.MapKeyToValue(type));
		}
	}
}

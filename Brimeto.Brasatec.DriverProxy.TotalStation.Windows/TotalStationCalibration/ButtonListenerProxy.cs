/*
 * Receives button callbacks from the proxy layer and forwards each one to the wrapped
 * IButtonListener, translating ButtonTypeProxy back to the display ButtonType through the
 * ButtonTypeMapping table; ProxyButtonListener handles the opposite direction.
 */
using System.Runtime;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.Display;

namespace TotalStationCalibration
{
	internal class ButtonListenerProxy : IButtonListenerProxy
	{
		private readonly IButtonListener listener;

		public ButtonListenerProxy(IButtonListener buttonListener)
		{
			listener = buttonListener;
		}

		/// <summary>
		/// MapValueToKey goes from the proxy value to the display key, and all three callbacks use
		/// this same lookup.
		/// </summary>
		public override void onButtonDown(ButtonTypeProxy type)
		{
			listener.OnButtonDown(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapValueToKey(type));
		}

		public override void onButtonLongPressed(ButtonTypeProxy type)
		{
			listener.OnButtonLongPressed(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapValueToKey(type));
		}

		public override void onButtonUp(ButtonTypeProxy type)
		{
			listener.OnButtonUp(MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>.Map.MapValueToKey(type));
		}
	}
}

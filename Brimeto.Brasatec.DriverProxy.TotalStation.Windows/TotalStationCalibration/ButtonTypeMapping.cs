/*
 * Pairs each display button type with its proxy counterpart, forming the table that both listener
 * adapters use to translate button events in either direction.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
	internal class ButtonTypeMapping : MappingTable<ButtonTypeMapping, Brimeto.Brasatec.Interfaces.Display.ButtonType, ButtonTypeProxy>
	{
		/// <summary>
		/// Five pairs are registered; a button type without a pair here has no counterpart in this
		/// table.
		/// </summary>
		protected override void Fill()
		{
			Add(Brimeto.Brasatec.Interfaces.Display.ButtonType.Twist, ButtonTypeProxy.BT_Twist);
			Add(Brimeto.Brasatec.Interfaces.Display.ButtonType.Up, ButtonTypeProxy.BT_Up);
			Add(Brimeto.Brasatec.Interfaces.Display.ButtonType.Down, ButtonTypeProxy.BT_Down);
			Add(Brimeto.Brasatec.Interfaces.Display.ButtonType.Enter, ButtonTypeProxy.BT_Enter);
			Add(Brimeto.Brasatec.Interfaces.Display.ButtonType.Side, ButtonTypeProxy.BT_Side);
		}
	}
}

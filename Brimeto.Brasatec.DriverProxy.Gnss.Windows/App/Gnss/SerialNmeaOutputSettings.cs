/*
 * Extends the proxy-backed NMEA settings with the serial line options Baudrate and Parity. As in
 * the base class, each setter stores the value in the base copy first and then writes it to a
 * serial view of the same proxy object.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	internal class SerialNmeaOutputSettings : ProxyNmeaOutputSettings
	{
		public SerialNmeaOutputSettings(INmeaOutputSettingsProxy proxyObject) : base(proxyObject)
		{
			// Runs the reload through UpdateFromProxy again after the base constructor has already
			// done so; Baudrate and Parity are not among the values it reads.
			UpdateFromProxy();
		}

		#region OutputSettings reimplementation

		public override int Baudrate
		{
			get => base.Baudrate;
			set
			{
				base.Baudrate = value;
				// The baud rate goes to the proxy as the same int, with no mapping table, unlike
				// Parity.
				SerialSettingsProxy.setBaudrate(value);
			}
		}

		public override Brimeto.Brasatec.Interfaces.Parity Parity
		{
			get => base.Parity;
			set
			{
				base.Parity = value;
				SerialSettingsProxy.setParity(MappingTable<ParityMapping, Brimeto.Brasatec.Interfaces.Parity, INmeaSerialOutputSettingsProxy.ParityProxy>.Map.MapKeyToValue(value));
			}
		}

		#endregion

		/// <summary>
		/// Obtained again on each access from ProxyObject through getNmeaSerialOutputSettings
		/// rather than stored in a field.
		/// </summary>
		private INmeaSerialOutputSettingsProxy SerialSettingsProxy => INmeaSerialOutputSettingsProxy.getNmeaSerialOutputSettings(ProxyObject);

		/// <summary>
		/// Three pairs: Even, Odd and None map to the ParityProxy members of the same name.
		/// </summary>
		private class ParityMapping : MappingTable<ParityMapping, Brimeto.Brasatec.Interfaces.Parity, INmeaSerialOutputSettingsProxy.ParityProxy>
		{
			protected override void Fill()
			{
				Add(Brimeto.Brasatec.Interfaces.Parity.Even, INmeaSerialOutputSettingsProxy.ParityProxy.Even);
				Add(Brimeto.Brasatec.Interfaces.Parity.Odd, INmeaSerialOutputSettingsProxy.ParityProxy.Odd);
				Add(Brimeto.Brasatec.Interfaces.Parity.None, INmeaSerialOutputSettingsProxy.ParityProxy.None);
			}
		}
	}
}

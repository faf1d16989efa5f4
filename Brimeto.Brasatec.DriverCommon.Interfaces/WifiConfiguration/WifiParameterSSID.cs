using System;
using Brimeto.Brasatec.Interfaces.WifiConfiguration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.WifiConfiguration
{
	/// <summary>
	/// <inheritdoc cref="IWifiParameterSSID"/>
	/// </summary>
	public class WifiParameterSSID : IWifiParameterSSID
    {
		/// <summary>
		/// Stored without validation, so null, empty or over-long names are kept as given.
		/// </summary>
		string _ssid;

		/// <summary>
		/// Create a new WifiParameterSSID instance.
		/// </summary>
		/// <param name="ssid"><see cref="SSID"/></param>
		public WifiParameterSSID(string ssid)
		{
			SSID = ssid;
		}

		/// <inheritdoc cref="IWifiParameterSSID.Type"/>
		public WifiParameterType Type { get { return WifiParameterType.SSID; } }
		/// <inheritdoc cref="IWifiParameterSSID.SSID"/>
		public string SSID { get { return _ssid; } set { _ssid = value; } }
	}
}

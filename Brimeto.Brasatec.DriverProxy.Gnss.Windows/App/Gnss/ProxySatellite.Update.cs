using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	/// <summary>
	/// The rest of ProxySatellite: the copy of the native satellite's values into this satellite.
	/// </summary>
	internal partial class ProxySatellite
	{
		public void UpdateFromProxy()
		{
			Azimuth = ProxyObject.getAzimuth();
			Elevation = ProxyObject.getElevation();
			Enabled = ProxyObject.getEnabled();
			Number = ProxyObject.getNumber();
			SatelliteType = SatelliteTypeMap.Map.MapValueToKey(ProxyObject.getSatelliteType());
			SatelliteTypeChar = ProxyObject.getSatelliteTypeChar();
			Used = ProxyObject.getUsed();
			SNR1 = ProxyObject.getSNR1();
			SNR2 = ProxyObject.getSNR2();
			SNR2C = ProxyObject.getSNR2C();
			SNR5 = ProxyObject.getSNR5();
		}
	}
}

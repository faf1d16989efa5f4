/*
 * Wraps a satellite proxy object as the driver's Satellite type and keeps the proxy object so
 * later reads can go back to it. SatelliteTypeMap pairs each sensor satellite type with its proxy
 * equivalent.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Satellites;

namespace App.Gnss
{
	internal partial class ProxySatellite : Satellite, IProxyObjectHolder<ISatelliteProxy>
	{

		/// <summary>
		/// Mapping table for SatelliteType of sensor vs driver proxy interface
		/// </summary>
		internal class SatelliteTypeMap : MappingTable<SatelliteTypeMap, SatelliteType, SatelliteTypeProxy>
		{
			/// <summary>
			/// Eight one-to-one pairs, so each listed type can be mapped in both directions.
			/// </summary>
			protected override void Fill()
			{
				Add(SatelliteType.GPS, SatelliteTypeProxy.GPS);
				Add(SatelliteType.SBAS, SatelliteTypeProxy.SBAS);
				Add(SatelliteType.GLONASS, SatelliteTypeProxy.GLONASS);
				Add(SatelliteType.OmniSTAR, SatelliteTypeProxy.OMNISTAR);
				Add(SatelliteType.Galileo, SatelliteTypeProxy.GALILEO);
				Add(SatelliteType.BeiDou, SatelliteTypeProxy.BEIDOU);
				Add(SatelliteType.QZSS, SatelliteTypeProxy.QZSS);
				Add(SatelliteType.IRNSS, SatelliteTypeProxy.IRNSS);
			}
		}

		/// <summary>
		/// ProxyObject is assigned first so that it is already available when UpdateFromProxy runs.
		/// </summary>
		public ProxySatellite(ISatelliteProxy proxyObject)
		{
			ProxyObject = proxyObject;
			UpdateFromProxy();
		}

		public ISatelliteProxy ProxyObject { get; private set; }
	}
}

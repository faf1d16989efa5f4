/*
 * Binds the track-GPS satellite mask flag to its proxy. Reads return a cached value, writes update
 * both the cache and the proxy, and UpdateFromProxy reloads the cache from the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	internal class TrackGpsMaskParameter : SatelliteMaskParameterTrackGPS, IProxyObjectHolder<ISatelliteMaskParameterProxy>
	{
		public TrackGpsMaskParameter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
		{
			// Assigned before UpdateFromProxy, because the proxy accessor reads ProxyObject.
			ProxyObject = satelliteMaskParameterProxy;
			UpdateFromProxy();
		}

		public ISatelliteMaskParameterProxy ProxyObject
		{
			get;
			private set;
		}

		public override bool TrackGPS
		{
			get
			{
				return base.TrackGPS;
			}

			set
			{
				base.TrackGPS = value;
				SatelliteMaskParameterTrackGPSProxy.setTrackGPS(value);
			}
		}

		private ISatelliteMaskParameterTrackGPSProxy SatelliteMaskParameterTrackGPSProxy
		{
			// Fetched anew from ProxyObject on each access rather than stored.
			get { return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackGPS(ProxyObject); }
		}

		public void UpdateFromProxy()
		{
			// Writes the base property directly so that refreshing does not push the value back to
			// the proxy.
			base.TrackGPS = SatelliteMaskParameterTrackGPSProxy.getTrackGPS();
		}
	}
}

/*
 * Binds the track-IRNSS satellite mask flag to its proxy. The getter returns a cached value, the
 * setter writes both the cache and the proxy, and UpdateFromProxy reloads the cache from the
 * proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
	internal class TrackIrnssMaskParameter : SatelliteMaskParameterTrackIRNSS, IProxyObjectHolder<ISatelliteMaskParameterProxy>
	{
		public TrackIrnssMaskParameter(ISatelliteMaskParameterProxy proxyObject)
		{
			// Set before UpdateFromProxy, because the proxy accessor below depends on ProxyObject.
			ProxyObject = proxyObject;
			UpdateFromProxy();
		}

		public ISatelliteMaskParameterProxy ProxyObject
		{
			get;
			private set;
		}

		public override bool TrackIRNSS
		{
			get
			{
				return base.TrackIRNSS;
			}

			set
			{
				// The cache is updated before the proxy call, so if that call throws, the cached
				// value already holds the new flag.
				base.TrackIRNSS = value;
				SatelliteMaskParameterTrackIRNSSProxy.setTrackIRNSS(value);
			}
		}

		private ISatelliteMaskParameterTrackIRNSSProxy SatelliteMaskParameterTrackIRNSSProxy
		{
			get { return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackIRNSS(ProxyObject); }
		}

		public void UpdateFromProxy()
		{
			// Bypasses the overriding setter so that a refresh only reads from the proxy and never
			// writes back to it.
			base.TrackIRNSS = SatelliteMaskParameterTrackIRNSSProxy.getTrackIRNSS();
		}
	}
}

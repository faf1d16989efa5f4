/*
 * Adapts the QZSS tracking flag of a satellite mask proxy to SatelliteMaskParameterTrackQZSS. The
 * constructor copies the proxy's flag into the base property. TrackQZSS writes go to the local
 * copy and then the proxy, and UpdateFromProxy re-reads the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackQZSSAdapter : SatelliteMaskParameterTrackQZSS, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackQZSSAdapter(ISatelliteMaskParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // Needs ProxyObject already set, since TrackQZSSProxy reads it.
            UpdateFromProxy();
        }

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public override bool TrackQZSS
        {
            get { return base.TrackQZSS; }
            set
            {
                base.TrackQZSS = value;
                TrackQZSSProxy.setTrackQZSS(value);
            }
        }

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        /// <summary>
        /// Public, and looked up from ProxyObject on each access instead of being cached.
        /// </summary>
        public ISatelliteMaskParameterTrackQZSSProxy TrackQZSSProxy
        {
            get { return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackQZSS(ProxyObject); }
        }
        #endregion
        public void UpdateFromProxy()
        {
            // Sets the base property so the refresh is not pushed back to the proxy.
            base.TrackQZSS = TrackQZSSProxy.getTrackQZSS();
        }
    }
}

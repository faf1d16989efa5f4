/*
 * Adapts the L5 tracking flag of a satellite mask proxy to SatelliteMaskParameterTrackL5.
 * Construction and UpdateFromProxy copy the proxy's flag into the base property. Setting TrackL5
 * stores the value locally and then forwards it to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackL5Adapter : SatelliteMaskParameterTrackL5, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackL5Adapter(ISatelliteMaskParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // ProxyObject is set first because the L5 sub-proxy accessor depends on it.
            UpdateFromProxy();
        }

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public override bool TrackL5
        {
            get { return base.TrackL5; }            
            set
            {
                base.TrackL5 = value;
                // Runs after the local store, so if this call throws, the local and proxy values
                // can differ.
                SatelliteMaskParameterTrackL5Proxy.setTrackL5(value);
            }
        }

        #endregion

        /// <summary>
        /// Obtained from ProxyObject on every access.
        /// </summary>
        private ISatelliteMaskParameterTrackL5Proxy SatelliteMaskParameterTrackL5Proxy
        {
            get
            {
                return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackL5(ProxyObject);
            }
        }

        public void UpdateFromProxy()
        {
            // Bypasses the override so reading does not call setTrackL5.
            base.TrackL5 = SatelliteMaskParameterTrackL5Proxy.getTrackL5();
        }
    }
}

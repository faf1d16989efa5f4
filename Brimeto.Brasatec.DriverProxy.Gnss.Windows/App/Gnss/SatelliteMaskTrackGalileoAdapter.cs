/*
 * Adapts the Galileo tracking flag of a satellite mask proxy to
 * SatelliteMaskParameterTrackGalileo. The proxy's flag is read into the base property on
 * construction and whenever UpdateFromProxy runs. Writing TrackGalileo sets the local copy first
 * and then forwards the value to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackGalileoAdapter : SatelliteMaskParameterTrackGalileo, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackGalileoAdapter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
        {
            // Assigned before UpdateFromProxy, because the sub-proxy accessor reads ProxyObject.
            ProxyObject = satelliteMaskParameterProxy;
            UpdateFromProxy();
        }

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public override bool TrackGalileo
        {
            get { return base.TrackGalileo; }            
            set
            {
                base.TrackGalileo = value;
                SatelliteMaskParameterTrackGalileoProxy.setTrackGalileo(value);
            }
        }

        #endregion

        /// <summary>
        /// Looked up from ProxyObject each time it is used rather than stored.
        /// </summary>
        private ISatelliteMaskParameterTrackGalileoProxy SatelliteMaskParameterTrackGalileoProxy
        {
            get
            {
                return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackGalileo(ProxyObject);
            }
        }

        public void UpdateFromProxy()
        {
            // Writes base.TrackGalileo directly so the value read is not sent back to the proxy.
            base.TrackGalileo = SatelliteMaskParameterTrackGalileoProxy.getTrackGalileo();
        }
    }
}

/*
 * Adapts the SBAS tracking flag of a satellite mask proxy to SatelliteMaskParameterTrackSBAS. The
 * proxy's flag fills the base property at construction and on UpdateFromProxy. Setting TrackSBAS
 * updates the local copy before forwarding the value to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackSBASAdapter : SatelliteMaskParameterTrackSBAS, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackSBASAdapter(ISatelliteMaskParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // Called after assigning ProxyObject, which TrackSBASProxy resolves through.
            UpdateFromProxy();
        }

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public override bool TrackSBAS
        {
            get { return base.TrackSBAS; }
            set
            {
                base.TrackSBAS = value;

                TrackSBASProxy.setTrackSBAS(value);
            }
        }

        #endregion

        /// <summary>
        /// Resolved from ProxyObject every time it is read.
        /// </summary>
        private ISatelliteMaskParameterTrackSBASProxy TrackSBASProxy
        {
            get
            {
                return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackSBAS(ProxyObject);
            }
        }

        public void UpdateFromProxy()
        {
            // Writes through the base setter so refreshing does not call setTrackSBAS.
            base.TrackSBAS = TrackSBASProxy.getTrackSBAS();
        }
    }
}

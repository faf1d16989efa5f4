/*
 * Adapts the L2C tracking flag of a satellite mask proxy to SatelliteMaskParameterTrackL2C. The
 * proxy's flag is copied into the base property at construction and by UpdateFromProxy. Setting
 * TrackL2C stores the value locally and then pushes it to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackL2CAdapter : SatelliteMaskParameterTrackL2C, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackL2CAdapter(ISatelliteMaskParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // Runs after ProxyObject is assigned, because the L2C sub-proxy is looked up through
            // it.
            UpdateFromProxy();
        }

        #region SatelliteMaskParameterTrackL2C implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }
        /// <summary>
        /// A fresh lookup through ProxyObject on each access; no reference is kept.
        /// </summary>
        private ISatelliteMaskParameterTrackL2CProxy SatelliteMaskParameterTrackL2CProxy
        {
            get
            {
                return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackL2C(ProxyObject);
            }
        }

        public override bool TrackL2C
        {
            get { return base.TrackL2C; }
            set
            {
                base.TrackL2C = value;
                SatelliteMaskParameterTrackL2CProxy.setTrackL2C(value);
            }
        }

        #endregion
        public void UpdateFromProxy()
        {
            // Goes through the base setter so the value read is not written back.
            base.TrackL2C = SatelliteMaskParameterTrackL2CProxy.getTrackL2C();
        }
    }
}

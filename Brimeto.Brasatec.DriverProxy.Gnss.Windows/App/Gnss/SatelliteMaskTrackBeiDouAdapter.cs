/*
 * Adapts the BeiDou tracking flag of a satellite mask proxy to SatelliteMaskParameterTrackBeiDou.
 * The constructor copies the proxy's current flag into the base property. Setting TrackBeiDou then
 * updates the local copy and the proxy, and UpdateFromProxy refreshes the local copy from the
 * proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackBeiDouAdapter : SatelliteMaskParameterTrackBeiDou, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackBeiDouAdapter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
        {
            ProxyObject = satelliteMaskParameterProxy;
            UpdateFromProxy();
        }

        #region SatelliteMaskParameterTrackBeiDou implementation

        public override bool TrackBeiDou
        {
            get { return base.TrackBeiDou; }
            set
            {
                // The local value is stored first, so if the proxy call throws, the local copy
                // already holds the new flag.
                base.TrackBeiDou = value;
                TrackBeiDouProxy.setTrackBeiDou(value);
            }
        }

        /// <summary>
        /// Fetched again from ProxyObject on every access; nothing is cached.
        /// </summary>
        private ISatelliteMaskParameterTrackBeiDouProxy TrackBeiDouProxy
        {
            get
            {
                return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackBeiDou(ProxyObject);
            }
        }

        #endregion

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Bypasses the override setter so the refresh does not echo the value back to the
            // proxy.
            base.TrackBeiDou = TrackBeiDouProxy.getTrackBeiDou();
        }

        #endregion
    }
}

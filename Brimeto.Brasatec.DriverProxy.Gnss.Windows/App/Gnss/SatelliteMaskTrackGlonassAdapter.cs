/*
 * Adapts the GLONASS tracking flag of a satellite mask proxy to
 * SatelliteMaskParameterTrackGlonass. The constructor loads the proxy's flag into the base
 * property. Setting TrackGlonass updates the local copy and then the proxy, and UpdateFromProxy
 * reloads the local copy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskTrackGlonassAdapter : SatelliteMaskParameterTrackGlonass, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        public SatelliteMaskTrackGlonassAdapter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
        {
            ProxyObject = satelliteMaskParameterProxy;
            // Requires ProxyObject to be set already, since TrackGlonassProxy resolves through it.
            UpdateFromProxy();
        }

        #region SatelliteMaskParameterTrackGlonass implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public override bool TrackGlonass
        {
            get { return base.TrackGlonass; }
            set
            {
                base.TrackGlonass = value;

                TrackGlonassProxy.setTrackGLONASS(value);
                
            }
        }

        /// <summary>
        /// Resolved from ProxyObject on each access.
        /// </summary>
        private ISatelliteMaskParameterTrackGLONASSProxy TrackGlonassProxy
        {
            get { return ISatelliteMaskParameterProxy.getSatelliteMaskParameterTrackGLONASS(ProxyObject); }
        }

        #endregion

        public void UpdateFromProxy()
        {
            // Uses the base setter so a refresh never triggers a write to the proxy.
            base.TrackGlonass = TrackGlonassProxy.getTrackGLONASS();
        }
    }
}

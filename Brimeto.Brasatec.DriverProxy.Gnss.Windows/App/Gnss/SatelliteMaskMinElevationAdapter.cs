/*
 * Adapts the minimum-elevation setting of a satellite mask proxy to
 * SatelliteMaskParameterMinElevation. Construction reads the allowed minimum and maximum from the
 * proxy for the base class, then reads the current value. After that, setting MinElevation updates
 * both the local copy and the proxy, while UpdateFromProxy only pulls the proxy's value into the
 * local copy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Satellites;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class SatelliteMaskMinElevationAdapter : SatelliteMaskParameterMinElevation, IProxyObjectHolder<ISatelliteMaskParameterProxy>
    {
        /// <summary>
        /// The bounds come from a static helper because ProxyObject is not yet assigned when the
        /// base constructor arguments are evaluated, so the sub-proxy is fetched once for each
        /// bound.
        /// </summary>
        public SatelliteMaskMinElevationAdapter(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
            : base(GetSatelliteMaskParameterMinElevation(satelliteMaskParameterProxy).getMinElevationMinimum(), GetSatelliteMaskParameterMinElevation(satelliteMaskParameterProxy).getMinElevationMaximum())
        {
            // ProxyObject must be assigned before UpdateFromProxy, because that method reads it.
            ProxyObject = satelliteMaskParameterProxy;
            UpdateFromProxy();
        }

        private static ISatelliteMaskParameterMinElevationProxy GetSatelliteMaskParameterMinElevation(ISatelliteMaskParameterProxy satelliteMaskParameterProxy)
        {
            return ISatelliteMaskParameterProxy.getSatelliteMaskParameterMinElevation(satelliteMaskParameterProxy);
        }

        #region SatelliteMaskParameterMinElevation implementation

        public override double MinElevation
        {
            get { return base.MinElevation; }
            set
            {
                base.MinElevation = value;

                GetSatelliteMaskParameterMinElevation(ProxyObject).setMinElevation(value);
            }
        }

        #endregion

        #region IProxyObjectHolder{ISatelliteMaskParameterProxy} implementation

        public ISatelliteMaskParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Assigns base.MinElevation instead of the override, so a refreshed value is not
            // written back to the proxy.
            base.MinElevation = GetSatelliteMaskParameterMinElevation(ProxyObject).getMinElevation();
        }

        #endregion
    }
}

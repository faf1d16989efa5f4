/*
 * Adapts a driver search-parameter proxy to the common horizontal-angle search parameter. The
 * minimum and maximum come from the proxy once at construction, the current angle is read through
 * UpdateFromProxy, and setting HorizontalAngle writes to both the base and the proxy.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class HorizontalAngleSearchParameter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterHorizontalAngle, IProxyObjectHolder<ISearchParameterProxy>
    {

        #region c'tor
        public HorizontalAngleSearchParameter(ISearchParameterProxy proxyObject)
            : base(GetHorizontalAngle(proxyObject).getHorizontalAngleMinimum(),
            GetHorizontalAngle(proxyObject).getHorizontalAngleMaximum()
            )
        {
            this.ProxyObject = proxyObject;
            // The base constructor takes only the limits, so the current angle is pulled here;
            // ProxyObject must be assigned first because UpdateFromProxy reads it.
            UpdateFromProxy();
        }
        #endregion c'tor
        #region static member
        private static ISearchParameterHorizontalAngleProxy GetHorizontalAngle(ISearchParameterProxy proxy)
        {
            return ISearchParameterProxy.getSearchParameterHorizontalAngle(proxy);
        }
        #endregion static member

        #region properties
        public override double HorizontalAngle
        {
            get { return base.HorizontalAngle; }
            set {
                base.HorizontalAngle = value;
                GetHorizontalAngle(ProxyObject).setHorizontalAngle(value);
            }
        }
        #endregion properties
        #region IProxyObjectHolder<ISearchParameterProxy> Members

        public ISearchParameterProxy ProxyObject { get; private set; }

        #endregion
        /// <summary>
        /// Overwrites only the current angle; the limits stay as they were read at construction.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.HorizontalAngle =
                GetHorizontalAngle(this.ProxyObject).getHorizontalAngle();
        }
    }
}

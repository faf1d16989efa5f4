/*
 * Wraps a driver search-parameter proxy as the common absolute-angles search parameter and keeps
 * both sides in step. The constructor seeds the base with the horizontal start angle, horizontal
 * stop angle and vertical angle read from the proxy. Each overridden setter stores the value in
 * the base before pushing it to the proxy, so the getters never call the driver. UpdateFromProxy
 * goes the other way and refreshes the base after the driver may have changed its values.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;


namespace TotalStationCalibration
{
    class AbsoluteAnglesSearchParameter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterAbsoluteAngles, IProxyObjectHolder<ISearchParameterProxy>
    {

        #region c'tor
        /// <summary>
        /// The absolute-angles view is fetched three times, once for each argument, because a
        /// base-constructor call cannot hold a local variable.
        /// </summary>
        public AbsoluteAnglesSearchParameter(ISearchParameterProxy proxyObject)
            : base(GetAbsoluteAngles(proxyObject).getHorizontalStartAngle(),
            GetAbsoluteAngles(proxyObject).getHorizontalStopAngle(),
            GetAbsoluteAngles(proxyObject).getVerticalAngle()
            )
        {
            this.ProxyObject = proxyObject;
        }
        #endregion c'tor
        
        #region properties
        public override double HorizontalStartAngle
        {
            get { return base.HorizontalStartAngle; }
            set {
                // The base is assigned before the driver call, so if setHorizontalStartAngle
                // throws, the getter already returns the new value.
                base.HorizontalStartAngle = value;
                GetAbsoluteAngles(ProxyObject).setHorizontalStartAngle(value);
                
            }
        }

        public override double VerticalAngle
        {
            get { return base.VerticalAngle; }
            set {
                base.VerticalAngle = value;
                GetAbsoluteAngles(ProxyObject).setVerticalAngle(value);
                
            }
        }

        public override double HorizontalStopAngle
        {
            get { return base.HorizontalStopAngle; }
            set { base.HorizontalStopAngle = value; GetAbsoluteAngles(ProxyObject).setHorizontalStopAngle(value); }
        }
        #endregion properties

        #region IProxyObjectHolder<ISearchParameterProxy> Members

        /// <summary>
        /// Every access goes through this static helper and nothing caches the view, so each call
        /// asks the bridge again.
        /// </summary>
        private static ISearchParameterAbsoluteAnglesProxy GetAbsoluteAngles(ISearchParameterProxy proxyObject)
        {
            return ISearchParameterProxy.getSearchParameterAbsoluteAngles(proxyObject);
        }

        public ISearchParameterProxy ProxyObject { get; private set; }

        /// <summary>
        /// Reads the three current angles from the driver into the base without writing back.
        /// </summary>
        public void UpdateFromProxy()
        {
            base.HorizontalStartAngle = GetAbsoluteAngles(this.ProxyObject).getHorizontalStartAngle();
            base.HorizontalStopAngle = GetAbsoluteAngles(this.ProxyObject).getHorizontalStopAngle();
            base.VerticalAngle = GetAbsoluteAngles(this.ProxyObject).getVerticalAngle();
        }

        #endregion
    }
}

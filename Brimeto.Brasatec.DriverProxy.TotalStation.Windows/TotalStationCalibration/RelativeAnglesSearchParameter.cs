/*
 * Presents a driver search-parameter proxy as the common relative-angles search parameter. The
 * constructor passes the vertical and horizontal minimum and maximum from the proxy to the base.
 * The HorizontalAngle and VerticalAngle setters update the base and then the proxy, while
 * UpdateFromProxy copies both current angles from the proxy into the base without writing back.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;


namespace TotalStationCalibration
{
    class RelativeAnglesSearchParameter : Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Search.SearchParameterRelativeAngles, IProxyObjectHolder<ISearchParameterProxy>
    {
    
        #region c'tor
        /// <summary>
        /// Unlike the horizontal-angle parameter, this constructor does not call UpdateFromProxy,
        /// so the current angles are not read from the driver until a caller invokes it.
        /// </summary>
        public RelativeAnglesSearchParameter(ISearchParameterProxy proxyObject)
            : base(
            GetRelativeAngles(proxyObject).getVerticalAngleMinimum(),
            GetRelativeAngles(proxyObject).getVerticalAngleMaximum(),
            GetRelativeAngles(proxyObject).getHorizontalAngleMinimum(),
            GetRelativeAngles(proxyObject).getHorizontalAngleMaximum()
            )
        {
            this.ProxyObject = proxyObject;
        }
        #endregion c'tor

        #region properties
        public override double HorizontalAngle
        {
            get { return base.HorizontalAngle; }
            set {
                base.HorizontalAngle = value;
                GetRelativeAngles(ProxyObject).setHorizontalAngle(value);
            }
        }

        public override double VerticalAngle
        {
            get { return base.VerticalAngle; }
            set {
                base.VerticalAngle = value;
                GetRelativeAngles(ProxyObject).setVerticalAngle(value);
                
            }
        }
        #endregion properties

        #region IProxyObjectHolder<ISearchParameterProxy> Members
        private static ISearchParameterRelativeAnglesProxy GetRelativeAngles(ISearchParameterProxy proxyObject)
        {
            return ISearchParameterProxy.getSearchParameterRelativeAngles(proxyObject);
        }

        public ISearchParameterProxy ProxyObject { get; private set; }

        #endregion
        public void UpdateFromProxy()
        {
            // Assigning to base bypasses the overridden setters, which would otherwise send the
            // same value straight back to the driver.
            base.HorizontalAngle =
                GetRelativeAngles(this.ProxyObject).getHorizontalAngle();
            base.VerticalAngle =
                GetRelativeAngles(this.ProxyObject).getVerticalAngle();
        }
    }
}

/*
 * Keeps a driver-side angle measurement parameter in step with the proxy object it wraps. The
 * constructor seeds the base class with the proxy's horizontal and vertical angles. The Angles
 * setter writes each new value to both the base class and the proxy, and UpdateFromProxy pulls the
 * proxy's current angles back into the base class. Reads never touch the proxy, so they return the
 * last value that was set or pulled.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations;
using Brasatec = Brimeto.Brasatec;

namespace TotalStationCalibration
{
    internal class MeasurementAngleBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterAngle, IProxyObjectHolder<IMeasurementParameterProxy>
    {

        /// <summary>
        /// The base constructor runs before this body, so ProxyObject is not yet assigned; the
        /// static helper unwraps the parameter instead, once for each angle.
        /// </summary>
        public MeasurementAngleBridge(IMeasurementParameterProxy proxyObject) : 
            base(new Brasatec.SphericalAngles(GetProxyObject(proxyObject).getAngles().getHorizontalAngle(), GetProxyObject(proxyObject).getAngles().getVerticalAngle()))
        {
            ProxyObject = proxyObject;
        }

        public override Brasatec.SphericalAngles Angles
        {
            get 
            {
                return base.Angles;
            }
            set
            {
                base.Angles = value;
                // The proxy receives a new SphericalAnglesProxy built from the horizontal and
                // vertical parts of the value.
                IMeasurementParameterProxy.getMeasurementParameterAngle(ProxyObject).setAngles(new SphericalAnglesProxy(value.HorizontalAngle, value.VerticalAngle));
            }
        }

        private static IMeasurementParameterAngleProxy GetProxyObject(IMeasurementParameterProxy proxyObject)
        {
            return IMeasurementParameterProxy.getMeasurementParameterAngle(proxyObject);
        }

        #region IProxyObjectHolder<IMeasurementParameterProxy> members

        public IMeasurementParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Assigning base.Angles bypasses the overridden setter, so refreshing from the proxy
            // does not write the same angles back to it.
            base.Angles = new Brasatec.SphericalAngles(
                IMeasurementParameterProxy.getMeasurementParameterAngle(ProxyObject).getAngles().getHorizontalAngle(),
                IMeasurementParameterProxy.getMeasurementParameterAngle(ProxyObject).getAngles().getVerticalAngle());
        }

        #endregion
    }

}

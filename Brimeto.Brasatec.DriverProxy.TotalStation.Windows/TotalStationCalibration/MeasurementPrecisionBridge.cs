/*
 * Wraps a distance-precision measurement parameter that a proxy holds. The standard deviation and
 * its minimum and maximum limits come from the proxy at construction. Setting StandardDeviation
 * updates the base value and then the proxy. UpdateFromProxy refreshes only the standard
 * deviation.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brasatec = Brimeto.Brasatec;
namespace TotalStationCalibration
{
    internal class MeasurementPrecisionBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterDistancePrecision, IProxyObjectHolder<IMeasurementParameterProxy>
    {
        /// <summary>
        /// The limits are read only here; UpdateFromProxy does not refresh them.
        /// </summary>
        public MeasurementPrecisionBridge(IMeasurementParameterProxy proxyObject)
            : base(GetProxyObject(proxyObject).getStandardDeviation(),
                    GetProxyObject(proxyObject).getStandardDeviationMinLimit(),
                    GetProxyObject(proxyObject).getStandardDeviationMaxLimit())
        {
            ProxyObject = proxyObject;
            // This re-reads the standard deviation through ProxyObject now that it has been
            // assigned.
            UpdateFromProxy();
        }

        public override double StandardDeviation
        {
            get
            {
                return base.StandardDeviation;
            }
            set
            {
                base.StandardDeviation = value;
                // The local value is changed before the proxy call, so a failing proxy call leaves
                // the two out of step.
                GetProxyObject(ProxyObject).setStandardDeviation(value);
            }
        }

        private static IMeasurementParameterDistancePrecisionProxy GetProxyObject(IMeasurementParameterProxy proxyObject)
        {
            return IMeasurementParameterProxy.getMeasurementParameterDistancePrecision(proxyObject);
        }

        public IMeasurementParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // This assigns base directly to avoid the overriding setter, which would write the
            // value back to the proxy.
            base.StandardDeviation = GetProxyObject(ProxyObject).getStandardDeviation();
        }

    }
}

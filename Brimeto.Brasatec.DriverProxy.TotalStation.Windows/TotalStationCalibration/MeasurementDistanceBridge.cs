/*
 * Mirrors a distance measurement parameter, made up of a slope distance and a tolerance, that a
 * proxy holds. The constructor reads both values from the proxy into the base class. Each setter
 * stores the value locally and then forwards it to the proxy, and UpdateFromProxy copies the
 * proxy's current values back. Getters only return the base values, so changes made on the proxy
 * side appear only after UpdateFromProxy.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brasatec = Brimeto.Brasatec;

namespace TotalStationCalibration
{
    internal class MeasurementDistanceBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterDistance, IProxyObjectHolder<IMeasurementParameterProxy>
    {
        /// <summary>
        /// ProxyObject is assigned only after the base constructor runs, so both values are read
        /// through the static helper on the parameter.
        /// </summary>
        public MeasurementDistanceBridge(IMeasurementParameterProxy proxyObject) :
            base(GetProxyObject(proxyObject).getSlopeDistance(), GetProxyObject(proxyObject).getTolerance())
        {
            ProxyObject = proxyObject;
        }        

        public override double SlopeDistance
        {
            get
            {
                return base.SlopeDistance;
            }
            set
            {
                base.SlopeDistance = value;
                // The base value is set before the proxy call, so if that call throws, the local
                // value has already changed.
                IMeasurementParameterProxy.getMeasurementParameterDistance(ProxyObject).setSlopeDistance(value);
            }
        }

        public override double Tolerance
        {
            get
            {
                return base.Tolerance;
            }
            set
            {
                base.Tolerance = value;
                IMeasurementParameterProxy.getMeasurementParameterDistance(ProxyObject).setTolerance(value);
            }
        }
        private static IMeasurementParameterDistanceProxy GetProxyObject(IMeasurementParameterProxy proxyObject)
        {
            return IMeasurementParameterProxy.getMeasurementParameterDistance(proxyObject);
        }

        public IMeasurementParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Assigning through base skips the overriding setters, which would otherwise send each
            // value straight back to the proxy.
            base.SlopeDistance = IMeasurementParameterProxy.getMeasurementParameterDistance(ProxyObject).getSlopeDistance();
            base.Tolerance = IMeasurementParameterProxy.getMeasurementParameterDistance(ProxyObject).getTolerance();
        }
}
}

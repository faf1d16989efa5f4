/*
 * Wraps an EDM timeout measurement parameter that a proxy holds. The proxy supplies the timeout
 * and its minimum and maximum limits at construction. Setting EdmTimeout updates the base value
 * and then the proxy. UpdateFromProxy refreshes only the timeout, never the limits.
 */
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brasatec = Brimeto.Brasatec;

namespace TotalStationCalibration
{
    internal class MeasurementEdmTimeoutBridge : Brasatec.DriverCommon.Interfaces.TotalStation.Observations.MeasurementParameterEdmTimeout, IProxyObjectHolder<IMeasurementParameterProxy>
    {
        /// <summary>
        /// The limits are read here only; nothing later re-reads them from the proxy.
        /// </summary>
        public MeasurementEdmTimeoutBridge(IMeasurementParameterProxy proxyObject) :
            base(GetProxyObject(proxyObject).getEdmTimeout(),
                 GetProxyObject(proxyObject).getEdmTimeoutMinLimit(),
                 GetProxyObject(proxyObject).getEdmTimeoutMaxLimit())
        {
            ProxyObject = proxyObject;
            // This reads the timeout a second time, now through ProxyObject.
            UpdateFromProxy();
        }

        private static IMeasurementParameterEdmTimeoutProxy GetProxyObject(IMeasurementParameterProxy proxyObject)
        {
            return IMeasurementParameterProxy.getMeasurementParameterEdmTimeout(proxyObject);
        }

        public override int EdmTimeout
        {
            get
            {
                return base.EdmTimeout;
            }
            set
            {
                base.EdmTimeout = value;
                GetProxyObject(ProxyObject).setEdmTimeout(value);
            }
        }

        #region IProxyObjectHolder<IMeasurementParameterProxy> members

        public IMeasurementParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // This writes to the base property directly, so the value is not echoed back to the
            // proxy.
            base.EdmTimeout = GetProxyObject(ProxyObject).getEdmTimeout();
        }
        #endregion
    }
}

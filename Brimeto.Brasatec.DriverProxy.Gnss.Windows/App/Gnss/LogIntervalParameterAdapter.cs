/*
 * Keeps a log epoch interval in step with a log parameter proxy. The constructor and
 * UpdateFromProxy copy the proxy's interval into the base property, and the setter stores the
 * value locally before forwarding it unchanged to the proxy.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class LogIntervalParameterAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog.LogIntervalParameter, IProxyObjectHolder<ILogParameterProxy>
    {
        public LogIntervalParameterAdapter(ILogParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public override double Interval
        {
            get => base.Interval;
            set
            {
                base.Interval = value;
                LogIntervalParameterProxy.setInterval(value);
            }
        }
        /// <summary>
        /// Resolved from ProxyObject on every access rather than cached.
        /// </summary>
        private ILogIntervalParameterProxy LogIntervalParameterProxy => ILogParameterProxy.getLogIntervalParameter(ProxyObject);

        public ILogParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Writes the base property directly so a refresh is not sent back to the proxy.
            base.Interval = LogIntervalParameterProxy.getInterval();
        }
    }
}

/*
 * Mirrors a point code between a log parameter proxy and the base LogPointCodeParameter. The code
 * is pulled in on construction and on UpdateFromProxy, and each new value is pushed out through
 * the setter.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;

namespace App.Gnss
{
    internal class LogPointCodeParameterAdapter : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog.LogPointCodeParameter, IProxyObjectHolder<ILogParameterProxy>
    {
        public LogPointCodeParameterAdapter(ILogParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            // Must follow the assignment above, because the pull reads through ProxyObject.
            UpdateFromProxy();
        }

        public override string Code
        {
            get => base.Code;
            set
            {
                base.Code = value;
                // Null stays null in the base, but the proxy receives an empty string, so this
                // setter never passes null to it.
                LogPointCodeParameterProxy.setCode(value != null ? value : string.Empty);
            }
        }
        private ILogPointCodeParameterProxy LogPointCodeParameterProxy => ILogParameterProxy.getLogPointCodeParameter(ProxyObject);

        public ILogParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
            // Bypasses the overridden setter so the refreshed code is not written back to the
            // proxy.
            base.Code = LogPointCodeParameterProxy.getCode();
        }
    }
}

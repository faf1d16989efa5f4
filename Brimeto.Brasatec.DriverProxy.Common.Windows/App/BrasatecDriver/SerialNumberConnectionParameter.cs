/*
 * Keeps a serial number in step with a connection-parameter proxy. The constructor loads the
 * proxy's value. Setting SerialNumber stores it locally and then writes it to the proxy's
 * serial-number settings.
 */
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class SerialNumberConnectionParameter : ConnectionParameterSerialNumber, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private readonly IConnectionParameterProxy _proxyObject;

        public SerialNumberConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            _proxyObject = proxyObject;
            // The proxy is assigned before this call because UpdateFromProxy reads from it.
            UpdateFromProxy();
        }

        public override string SerialNumber
        {
            get { return base.SerialNumber; }
            set
            {
                base.SerialNumber = value;
                IConnectionParameterProxy.getSerialNumberSettings(ProxyObject).setSerialNumber(value);
            }
        }

        public IConnectionParameterProxy ProxyObject => _proxyObject;

        public void UpdateFromProxy()
        {
            // Assigning base.SerialNumber bypasses the overriding setter, so refreshing does not
            // send the value back to the proxy.
            base.SerialNumber = IConnectionParameterProxy.getSerialNumberSettings(ProxyObject).getSerialNumber();
        }
    }
}

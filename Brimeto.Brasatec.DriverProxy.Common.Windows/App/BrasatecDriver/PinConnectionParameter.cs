/*
 * Keeps a PIN in step with a connection-parameter proxy. Setting Pin stores the value locally and
 * writes it to the proxy's PIN settings, and UpdateFromProxy copies the proxy's PIN back into the
 * base value.
 */
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class PinConnectionParameter : ConnectionParameterPin, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private readonly IConnectionParameterProxy _proxyObject;

        public PinConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            // This constructor does not call UpdateFromProxy, so Pin keeps the base-class starting
            // value until it is set or refreshed.
            _proxyObject = proxyObject;
        }

        public IConnectionParameterProxy ProxyObject => _proxyObject;

        public override string Pin
        {
            get { return base.Pin; }
            set
            {
                base.Pin = value;
                IConnectionParameterProxy.getPinSettings(ProxyObject).setPin(value);
            }
        }

        public void UpdateFromProxy()
        {
            // Writing base.Pin directly avoids sending the value straight back to the proxy.
            base.Pin = IConnectionParameterProxy.getPinSettings(ProxyObject).getPin();
        }
    }
}

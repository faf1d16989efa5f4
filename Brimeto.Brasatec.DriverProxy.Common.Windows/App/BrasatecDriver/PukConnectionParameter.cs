/*
 * Keeps a PUK in step with a connection-parameter proxy. The constructor loads the proxy's PUK.
 * Setting Puk stores the value locally and then writes it to the proxy's PUK settings.
 */
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class PukConnectionParameter : ConnectionParameterPuk, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private readonly IConnectionParameterProxy _proxyObject;

        public PukConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            _proxyObject = proxyObject;
            // The proxy must be assigned before this call, because UpdateFromProxy reads from it.
            UpdateFromProxy();
        }

        public override string Puk
        {
            get { return base.Puk; }
            set
            {
                base.Puk = value;
                IConnectionParameterProxy.getPukSettings(ProxyObject).setPuk(value);
            }
        }

        public IConnectionParameterProxy ProxyObject => _proxyObject;

        public void UpdateFromProxy()
        {
            // Assigning base.Puk skips the overriding setter, so a refresh does not write back to
            // the proxy.
            base.Puk = IConnectionParameterProxy.getPukSettings(ProxyObject).getPuk();
        }
    }
}

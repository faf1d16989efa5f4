/*
 * Mirrors TCP/IP settings between the base class and a connection-parameter proxy. The constructor
 * copies the port and host from the proxy. After that, the Port and Host setters update the base
 * value first and then write it through to the proxy, while the getters return only the local
 * value. Assigning Communicator wraps it in a CommunicatorProxy and hands that wrapper to the
 * proxy.
 */
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class IpConnectionParameter : ConnectionParameterIPSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private ICommunicator _icommunicator;
        private CommunicatorProxy _communicator;
        private IConnectionParameterProxy _proxyObject;

        public IpConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            // The proxy is assigned first so that UpdateFromProxy can read from it.
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public IConnectionParameterProxy ProxyObject
        {
            get { return _proxyObject; }
            private set { _proxyObject = value; }
        }

        public override ICommunicator Communicator
        {
            get { return _icommunicator; }
            set
            {
                _icommunicator = value;
                // A new wrapper is built on every assignment and replaces the one the proxy was
                // given before.
                _communicator = new CommunicatorProxy(_icommunicator);
                TCPIPSettings(ProxyObject).setCommunicator(_communicator);
            }
        }

        public override int Port
        {
            get { return base.Port; }
            set
            {
                base.Port = value;
                // Without a proxy, only the local value changes.
                if (ProxyObject != null)
                {
                    TCPIPSettings(ProxyObject).setTCPIPPort(value);
                }
            }
        }

        public override string Host
        {
            set
            {
                base.Host = value;
                if (ProxyObject != null)
                {
                    // A null host is sent to the proxy as an empty string, while base.Host keeps
                    // null.
                    TCPIPSettings(ProxyObject).setIPV4Address(value ?? string.Empty);
                }
            }
            get { return base.Host; }
        }

        private static IConnectionParameterTCPIPSettingsProxy TCPIPSettings(IConnectionParameterProxy proxyObject)
        {
            return IConnectionParameterProxy.getTCPIPSettings(proxyObject);
        }

        public void UpdateFromProxy()
        {
            // The base members are written directly so that a refresh does not send the same
            // values back to the proxy.
            base.Port = TCPIPSettings(ProxyObject).getTCPIPPort();
            base.Host = TCPIPSettings(ProxyObject).getIPV4Address();
        }
    }
}

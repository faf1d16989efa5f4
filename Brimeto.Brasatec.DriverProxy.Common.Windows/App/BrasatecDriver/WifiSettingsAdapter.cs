/*
 * Connects the library's Wi-Fi connection settings to a proxy connection-parameter object. Unlike
 * the serial and USB adapters, Host and Port read and write the proxy's Wi-Fi settings directly,
 * as IPv4 address and TCP/IP port. The base-class fields are filled only by UpdateFromProxy, which
 * the constructor calls once. Setting Communicator wraps it in a plain CommunicatorProxy and
 * passes that wrapper to the proxy's Wi-Fi settings.
 */
namespace App.BrasatecDriver
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

    internal class WifiSettingsAdapter : ConnectionParameterWifiSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        /// <summary>
        /// Declared with new, hiding an inherited member of the same name; the Communicator getter
        /// returns this field.
        /// </summary>
        private new ICommunicator _communicator;
        private CommunicatorProxy _communicatorProxy;
        private IConnectionParameterProxy _proxyObject;


        public WifiSettingsAdapter(IConnectionParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public override ICommunicator Communicator
        {
            get
            {
                return _communicator;
            }
            set
            {
                _communicator = value;
                _communicatorProxy = new CommunicatorProxy(_communicator);
                getWifiSettingsProxy(ProxyObject).setCommunicator(_communicatorProxy);
            }
        }

        public override string Host
        {
            get
            {
                // Reads the proxy on each access, so the value can differ from base.Host until
                // UpdateFromProxy runs again.
                return getWifiSettingsProxy(ProxyObject).getIPV4Address();
            }
            set
            {
                getWifiSettingsProxy(ProxyObject).setIPV4Address(value);
            }
        }

        public override int Port
        {
            get
            {
                return getWifiSettingsProxy(ProxyObject).getTCPIPPort();
            }
            set
            {
                // Only the proxy is updated here; base.Port keeps its old value until
                // UpdateFromProxy is called.
                getWifiSettingsProxy(ProxyObject).setTCPIPPort(value);
            }
        }

        public IConnectionParameterProxy ProxyObject
        {
            get
            {
                return _proxyObject;
            }
            private set
            {
                _proxyObject = value;
            }
        }


        private static IConnectionParameterWifiSettingsProxy getWifiSettingsProxy(IConnectionParameterProxy proxyObject)
        {
            return IConnectionParameterProxy.getWifiSettings(proxyObject);
        }

        public void UpdateFromProxy()
        {
            // Copies the proxy values into the base fields, which the overridden Host and Port
            // never touch.
            base.Port = getWifiSettingsProxy(ProxyObject).getTCPIPPort();
            base.Host = getWifiSettingsProxy(ProxyObject).getIPV4Address();
        }
    }
}

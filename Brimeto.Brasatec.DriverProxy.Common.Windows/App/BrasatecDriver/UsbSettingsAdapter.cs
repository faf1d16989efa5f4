/*
 * Connects the library's USB connection settings to a proxy connection-parameter object. The
 * constructor stores the proxy, then copies its product and vendor ids into the base class. After
 * that, setting ProductId or VendorId updates the base value first and then the proxy's USB
 * settings, if a proxy is present. Setting Communicator always wraps the communicator in a plain
 * CommunicatorProxy and passes that wrapper to the proxy's USB settings. UpdateFromProxy can be
 * called again to re-read both ids from the proxy.
 */
namespace App.BrasatecDriver
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

    internal class UsbSettingsAdapter : ConnectionParameterUSBSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private ICommunicator _communicator;
        /// <summary>
        /// Holds the wrapper given to the proxy so it stays referenced together with this adapter.
        /// </summary>
        private CommunicatorProxy _communicatorProxy;

        private IConnectionParameterProxy _proxyObject;


        public UsbSettingsAdapter(IConnectionParameterProxy proxyObject)
        {
            // Set first because UpdateFromProxy reads both ids through it.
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
                // A new wrapper is built on every assignment and replaces the one the proxy held
                // before.
                _communicatorProxy = new CommunicatorProxy(_communicator);
                IConnectionParameterProxy.getUSBSettings(ProxyObject).setCommunicator(_communicatorProxy);
            }
        }

        public override int ProductId
        {
            get
            {
                return base.ProductId;
            }
            set
            {
                base.ProductId = value;

                if (ProxyObject != null)
                {
                    IConnectionParameterProxy.getUSBSettings(ProxyObject).setProductId(value);
                }
            }
        }

        public override int VendorId
        {
            get
            {
                return base.VendorId;
            }
            set
            {
                base.VendorId = value;

                if (ProxyObject != null)
                {
                    IConnectionParameterProxy.getUSBSettings(ProxyObject).setVendorId(value);
                }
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

        public void UpdateFromProxy()
        {
            // Writing through base skips the override setters, so ids read from the proxy are not
            // written back to it.
            base.ProductId = IConnectionParameterProxy.getUSBSettings(ProxyObject).getProductId();
            base.VendorId = IConnectionParameterProxy.getUSBSettings(ProxyObject).getVendorId();
        }
    }
}

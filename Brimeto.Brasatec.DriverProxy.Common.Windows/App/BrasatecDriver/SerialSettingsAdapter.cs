/*
 * Connects the library's serial connection settings to a proxy connection-parameter object. The
 * constructor stores the proxy and pulls the current port from its serial settings into the base
 * class. Later writes go the other way: setting Port updates the base value and then the proxy.
 * Setting Communicator wraps it in a proxy-side communicator and hands that wrapper to the proxy's
 * serial settings. A communicator that implements ISerialCommunicator gets the serial-specific
 * wrapper; any other gets the plain CommunicatorProxy. UpdateFromProxy can be called again to
 * refresh the port after the proxy side changes it.
 */
namespace App.BrasatecDriver
{
    using Brimeto.Brasatec.Connection;
    using Brimeto.Brasatec.DriverCommon.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge.Connection;
    using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

    /// <summary>
    ///     Implementation class for handling the serial settings parameter of the connection
    /// </summary>
    internal class SerialSettingsAdapter : ConnectionParameterSerialSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        /// <summary>
        /// Declared with new, so it hides an inherited member of the same name; the Communicator
        /// getter returns this field, not the base one.
        /// </summary>
        private new ICommunicator mCommunicator;
        /// <summary>
        /// Keeps the wrapper passed to the proxy referenced for as long as this adapter lives.
        /// </summary>
        private ICommunicatorProxy _communicatorProxy;

        private IConnectionParameterProxy _proxyObject;


        public SerialSettingsAdapter(IConnectionParameterProxy proxyObject)
        {
            // ProxyObject must be set before UpdateFromProxy runs, because that method reads the
            // port from it.
            ProxyObject = proxyObject;
            UpdateFromProxy();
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

        public override ICommunicator Communicator
        {
            get
            {
                return mCommunicator;
            }
            set
            {
                mCommunicator = value;

                // The wrapping of the serial cummunicator is necessary
                // because the base class does not support serial
                // communication.
                if (mCommunicator is ISerialCommunicator)
                {
                    // The serial wrapper also forwards port, serial parameters, break, DTR and
                    // RTS, which the plain wrapper does not.
                    _communicatorProxy = new SerialCommunicatorProxy(mCommunicator as ISerialCommunicator);
                }
                else
                {
                    _communicatorProxy = new CommunicatorProxy(mCommunicator);
                }

                getSerialSettingsProxy(ProxyObject).setCommunicator(_communicatorProxy);
            }
        }

        public override int Port
        {
            get
            {
                return base.Port;
            }
            set
            {
                base.Port = value;

                // With no proxy attached, only the base value changes.
                if (ProxyObject != null)
                {
                    getSerialSettingsProxy(ProxyObject).setPort(value);
                }
            }
        }


        private static IConnectionParameterSerialSettingsProxy getSerialSettingsProxy(IConnectionParameterProxy proxyObject)
        {
            return IConnectionParameterProxy.getSerialSettings(proxyObject);
        }

        public void UpdateFromProxy()
        {
            // Writes base.Port directly, so the override setter is bypassed and the value read
            // from the proxy is not pushed back to it.
            base.Port = getSerialSettingsProxy(ProxyObject).getPort();
        }
    }
}

/*
 * Mirrors radio channel and network id settings between the base class and a connection-parameter
 * proxy. The constructor loads the current values and their minimum and maximum from the proxy.
 * After that, the Channel and NetworkId setters update the base value and then write it through to
 * the proxy's radio settings.
 */
using Brimeto.Brasatec.DriverCommon.Connection;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace App.BrasatecDriver
{
    internal class RadioConnectionParameter : ConnectionParameterRadioCommonSettings, IProxyObjectHolder<IConnectionParameterProxy>
    {
        private IConnectionParameterProxy _proxyObject;

        public RadioConnectionParameter(IConnectionParameterProxy proxyObject)
        {
            // ProxyObject is set before UpdateFromProxy because the refresh reads every value
            // through it.
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public IConnectionParameterProxy ProxyObject
        {
            get { return _proxyObject; }
            private set { _proxyObject = value; }
        }

        public override int Channel
        {
            get { return base.Channel; }
            set
            {
                base.Channel = value;
                // Without a proxy, only the local value changes.
                if (ProxyObject != null)
                {
                    RadioSettings(ProxyObject).setChannel(value);
                }
            }
        }

        public override int NetworkId
        {
            get { return base.NetworkId; }
            set
            {
                base.NetworkId = value;
                if (ProxyObject != null)
                {
                    RadioSettings(ProxyObject).setNetworkId(value);
                }
            }
        }

        private static IConnectionParameterRadioSettingsProxy RadioSettings(IConnectionParameterProxy proxyObject)
        {
            return IConnectionParameterProxy.getRadioSettings(proxyObject);
        }

        public void UpdateFromProxy()
        {
            // Writing the base properties directly keeps a refresh from being sent back to the
            // proxy through the overriding setters.
            base.Channel = RadioSettings(ProxyObject).getChannel();
            // The limits have no overriding setter here, so they are only read from the proxy and
            // never written back.
            ChannelMaximum = RadioSettings(ProxyObject).getChannelMaximum();
            ChannelMinimum = RadioSettings(ProxyObject).getChannelMinimum();
            base.NetworkId = RadioSettings(ProxyObject).getNetworkId();
            NetworkIdMaximum = RadioSettings(ProxyObject).getNetworkIdMaximum();
            NetworkIdMinimum = RadioSettings(ProxyObject).getNetworkIdMinimum();
        }
    }
}

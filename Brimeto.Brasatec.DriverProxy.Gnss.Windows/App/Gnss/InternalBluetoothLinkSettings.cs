/*
 * Wraps a link-parameter proxy as internal Bluetooth link settings, storing only the proxy and
 * adding an UpdateFromProxy with no body.
 */
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;

namespace App.Gnss
{
    class InternalBluetoothLinkSettings : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.LinkParameterInternalBluetoothSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        public InternalBluetoothLinkSettings(ILinkParameterProxy proxyObject)
        {
            ProxyObject = proxyObject;
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
        }
    }
}

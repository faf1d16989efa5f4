/*
 * Wraps a GNSS sensor's option-code proxy so that option codes are installed only while the sensor
 * is connected. The constructor gets the proxy once from the interface proxy, and
 * InstallOptionCode forwards each code to it.
 */
using Brimeto.Brasatec;
using Brimeto.Brasatec.Connection;
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.DriverProxy.Gnss.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss;

namespace App.Gnss
{
    internal class OptionCodeInstaller : BrasatecOptionCodeBase
    {
        private readonly ProxyGnssSensor proxySensor;
        private readonly IBrasatecOptionCodeProxy proxyOptionCode;

        public OptionCodeInstaller(ProxyGnssSensor proxySensor, IBrasatecInterfaceProxy interfaceProxy)
        {
            this.proxySensor = proxySensor;
            if (this.proxySensor.ConnectionState == ConnectionState.Connected)
            { 
                // The proxy is obtained only when connected; otherwise the constructor throws, so
                // every constructed instance holds a proxy.
                proxyOptionCode = IBrasatecOptionCodeProxy.getBrasatecOptionCode(interfaceProxy);
            }
            else
            {
                throw new NotConnectedException();
            }
        }

        public override void InstallOptionCode(string code)
        {
            // The connection is checked again here because it may have dropped after construction.
            if (proxySensor.ConnectionState != ConnectionState.Connected)
            {
                throw new NotConnectedException();
            }
            proxyOptionCode.installOptionCode(code);
        }
    }
}

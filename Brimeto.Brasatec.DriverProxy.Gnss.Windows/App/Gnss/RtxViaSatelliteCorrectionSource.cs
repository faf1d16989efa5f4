/*
 * Wraps a correction-data-source proxy as RTX-via-satellite settings. It reports the
 * RTXViaSatellite type and stores the proxy.
 */
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{

    class RtxViaSatelliteCorrectionSource : ICorrectionDataSourceRtxViaSatelliteSettings, IProxyObjectHolder<ICorrectionDataSourceProxy>
    {
        public CorrectionDataSourceType Type
        {
            get { return CorrectionDataSourceType.RTXViaSatellite; }
        }

        public RtxViaSatelliteCorrectionSource(ICorrectionDataSourceProxy proxyObject)
        {
            ProxyObject = proxyObject;
            UpdateFromProxy();
        }

        public ICorrectionDataSourceProxy ProxyObject { get; private set; }

        /// <summary>
        /// Called from the constructor, so an override runs before the subclass constructor body.
        /// </summary>
        public virtual void UpdateFromProxy()
        {
        }
    }
}

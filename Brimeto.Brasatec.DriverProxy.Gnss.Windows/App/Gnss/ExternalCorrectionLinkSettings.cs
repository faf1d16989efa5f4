/*
 * Adapts a link-parameter proxy to the external correction data settings type. The base
 * constructor receives two delegates: one forwards a correction byte buffer and its length, and
 * the other resets the correction data. Helper objects carry the proxy because `this` is not
 * available in base constructor arguments. The static methods look up the external-correction view
 * of the proxy on every call.
 */
using Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Gnss.Wrapper;
using Brimeto.Brasatec.Interfaces.Gnss.Rtk;

namespace App.Gnss
{
    class ExternalCorrectionLinkSettings : Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Rtk.LinkParameterExternalCorrectionDataSettings, IProxyObjectHolder<ILinkParameterProxy>
    {
        /// <summary>
        /// Two separate helper instances are created, one per delegate, and both hold the same
        /// proxy reference.
        /// </summary>
        public ExternalCorrectionLinkSettings(ILinkParameterProxy proxyObject)
            : base(new ExternalCorrectionDataHelper { proxy = proxyObject }.InputCorrectionData, new ExternalCorrectionDataHelper { proxy = proxyObject }.ResetCorrectionData)
        {
            ProxyObject = proxyObject;
        }

        public ILinkParameterProxy ProxyObject { get; private set; }

        public void UpdateFromProxy()
        {
        }

        /// <summary>
        /// The length is passed on as given. Nothing here checks it against data.Length.
        /// </summary>
        private static void InputCorrectionData(byte[] data, uint length, ILinkParameterProxy proxyObject)
        {
            ILinkParameterProxy.getLinkParameterExternalCorrectionDataSettings(proxyObject).inputCorrectionData(data, length);
        }

        private static void ResetCorrectionData(ILinkParameterProxy proxyObject)
        {
            ILinkParameterProxy.getLinkParameterExternalCorrectionDataSettings(proxyObject).resetCorrectionData();
        }

        private sealed class ExternalCorrectionDataHelper
        {
            public ILinkParameterProxy proxy;

            internal void InputCorrectionData(byte[] data, uint length)
            {
                ExternalCorrectionLinkSettings.InputCorrectionData(data, length, proxy);
            }

            internal void ResetCorrectionData()
            {
                ExternalCorrectionLinkSettings.ResetCorrectionData(proxy);
            }
        }
    }
}

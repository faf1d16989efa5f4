/*
 * Exposes a camera's maximum frame rate capture parameter by forwarding every call to the
 * frame-rate-maximum proxy reached through the wrapped capture parameter proxy. Public FrameRate
 * values and proxy FrameRateProxy values are converted in both directions through the nested
 * mapping table. The only state held is the proxy object, so UpdateFromProxy has nothing to
 * refresh.
 */
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Video;

namespace CameraFeatures
{
    internal class FrameRateMaximumParameter : ICaptureParameterFrameRateMaximum, IProxyObjectHolder<ICaptureParameterProxy>
    {
        public ICaptureParameterProxy ProxyObject { get; private set; }

        public FrameRateMaximumParameter(ICaptureParameterProxy proxy)
        {
            this.ProxyObject = proxy;
        }

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.FrameRateMaximum; }
        }

        public IEnumerable<FrameRate> ListSupportedFrameRates()
        {
            // Each rate reported by the proxy is converted back to its public FrameRate through
            // the table.
            return from fe in this.ProxyCaptureParameterFrameRateMaximum.listSupportedFrameRates()
                   select FrameRateMap.Map.MapValueToKey(fe);
        }

        public bool IsSupported(FrameRate frameRate)
        {
            // The public rate is converted to its proxy value first, and the proxy decides whether
            // it is supported.
            return this.ProxyCaptureParameterFrameRateMaximum.isSupported(
                FrameRateMap.Map.MapKeyToValue(frameRate));
        }

        public FrameRate FrameRateMaximum
        {
            get
            {
                // Nothing is cached locally, so each read returns the proxy's current value.
                return FrameRateMap.Map.MapValueToKey(this.ProxyCaptureParameterFrameRateMaximum.getFrameRateMaximum());
            }
            set
            {
                this.ProxyCaptureParameterFrameRateMaximum.setFrameRateMaximum(FrameRateMap.Map.MapKeyToValue(value));
            }
        }

        /// <summary>
        /// Resolved again from ProxyObject on every access instead of being stored.
        /// </summary>
        private ICaptureParameterFrameRateMaximumProxy ProxyCaptureParameterFrameRateMaximum { get { return ICaptureParameterProxy.getCaptureParameterFrameRateMaximum(ProxyObject); } }

        /// <summary>
        /// Pairs the seven public rates, from Fps01 to Fps25, one to one with their proxy
        /// counterparts.
        /// </summary>
        private class FrameRateMap : MappingTable<FrameRateMap, FrameRate, FrameRateProxy>
        {
            protected override void Fill()
            {
                Add(FrameRate.Fps01, FrameRateProxy.FR_Fps01);
                Add(FrameRate.Fps03, FrameRateProxy.FR_Fps03);
                Add(FrameRate.Fps05, FrameRateProxy.FR_Fps05);
                Add(FrameRate.Fps10, FrameRateProxy.FR_Fps10);
                Add(FrameRate.Fps15, FrameRateProxy.FR_Fps15);
                Add(FrameRate.Fps20, FrameRateProxy.FR_Fps20);
                Add(FrameRate.Fps25, FrameRateProxy.FR_Fps25);
            }
        }

        public void UpdateFromProxy()
        {
            //noop
        }
    }
}

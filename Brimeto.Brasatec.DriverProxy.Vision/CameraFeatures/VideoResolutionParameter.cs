/*
 * Exposes a camera's video resolution as ICaptureParameterVideoResolution on top of a held
 * ICaptureParameterProxy, translating between the interface's Resolution values and the proxy's
 * ResolutionProxy values. The nested ResolutionMap fills the table that every member consults:
 * outgoing values go key to value, and values from the proxy come back value to key. Every call
 * reaches the proxy through the static accessor getCaptureParameterVideoResolution, so the current
 * resolution and the supported list are never kept here.
 */
namespace CameraFeatures
{
    using System.Collections.Generic;
    using Brimeto.Brasatec.DriverCommon;
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.Interfaces.Vision.Image;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;
    using Resolution = Brimeto.Brasatec.Interfaces.Vision.Image.Resolution;

    /// <summary>
    /// This class implements the <see cref="ICaptureParameterVideoResolution"/> by forwarding all members
    /// to the given <see cref="ICaptureParameterProxy"/>.
    /// </summary>
    internal class VideoResolutionParameter : ICaptureParameterVideoResolution, IProxyObjectHolder<ICaptureParameterProxy>
    {
        #region Private Fields

        // the proxy
        private readonly ICaptureParameterProxy _captureParameterVideoResolutionProxy;

        #endregion


        public VideoResolutionParameter(ICaptureParameterProxy proxy)
        {
            _captureParameterVideoResolutionProxy = proxy;
        }


        #region ICaptureParameter Member

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterVideoResolution; }
        }

        #endregion


        #region ICaptureParameterVideoResolution Members

        /// <see cref="ICaptureParameterVideoResolution.ListSupportedResolutions"/>
        public IEnumerable<Resolution> ListSupportedResolutions()
        {
            // Because the method is an iterator, this call runs only when enumeration starts, and
            // it runs again each time the result is enumerated.
            var resolutions = ICaptureParameterProxy.getCaptureParameterVideoResolution(ProxyObject).listSupportedResolutions();

            // Each entry is cast to ResolutionProxy by the foreach before it is translated.
            foreach (ResolutionProxy resolution in resolutions)
            {
                // For example, R_VGA from the proxy is yielded as VGA640x480, and R_QXGA as
                // QXGA2048x1536.
                yield return MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapValueToKey(resolution);
            }
        }


        /// <see cref="ICaptureParameterVideoResolution.IsSupported"/>
        public bool IsSupported(Resolution videoResolution)
        {
            // forward call directly
            return ICaptureParameterProxy.getCaptureParameterVideoResolution(ProxyObject).isSupported(MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapKeyToValue(videoResolution));
        }
        
        /// <see cref="ICaptureParameterVideoResolution.Resolution"/>
        public Resolution Resolution
        {
            // The proxy's current value is mapped back to the interface type; for example,
            // R_HD_1280_720 is returned as HD1280x720.
            get { return MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapValueToKey(ICaptureParameterProxy.getCaptureParameterVideoResolution(ProxyObject).getResolution()); }
            // Translated before sending, so setting FULLHD1920x1080 passes R_FULLHD_1920_1080 to
            // the proxy.
            set { ICaptureParameterProxy.getCaptureParameterVideoResolution(ProxyObject).setResolution(MappingTable<ResolutionMap, Resolution, ResolutionProxy>.Map.MapKeyToValue(value)); }
        }

        #endregion


        #region IProxyObjectHolder<> Members

        /// <inheritdoc/>
        public ICaptureParameterProxy ProxyObject
        {
            // Every resolution member passes this one readonly reference to the accessor.
            get { return _captureParameterVideoResolutionProxy; }
        }

        /// <inheritdoc/>
        public void UpdateFromProxy()
        {
        }

        #endregion


        /// <summary>
        /// Resolution to ResolutionProxy mapping class.
        /// </summary>
        private class ResolutionMap : MappingTable<ResolutionMap, Resolution, ResolutionProxy>
        {
            /// <see cref="MappingTable{THandle, TKey, TValue}.Fill"/>
            protected override void Fill()
            {
                    // The table holds fifteen pairs, and no key or value appears twice, so each
                    // member can translate in either direction.
                    Add(Resolution.FiveMP2592x1944, ResolutionProxy.R_FiveMP);
                    Add(Resolution.XGA1024x768, ResolutionProxy.R_XGA);
                    Add(Resolution.XGA16TH256x192, ResolutionProxy.R_XGA16TH);
                    Add(Resolution.WVGA16TH184x120, ResolutionProxy.R_WVGA16TH184x120);
                    Add(Resolution.XGA4TH512x384, ResolutionProxy.R_XGA4TH);
                    Add(Resolution.VGA640x480, ResolutionProxy.R_VGA);
                    Add(Resolution.WVGA752x480, ResolutionProxy.R_WVGA752x480);
                    Add(Resolution.WVGA4TH376x240, ResolutionProxy.R_WVGA4TH376x240);
                    Add(Resolution.QVGA320x240, ResolutionProxy.R_QVGA320x240);
                    Add(Resolution.QQVGA160x120, ResolutionProxy.R_QQVGA160x120);
                    Add(Resolution.FULLHD1920x1080, ResolutionProxy.R_FULLHD_1920_1080);
                    // HDAOI960x540 and HD960x540 have the same dimensions but stay separate
                    // entries with distinct proxy values, R_HD_AOI_960_540 and R_HD_960_540, so
                    // the two are not merged.
                    Add(Resolution.HDAOI960x540, ResolutionProxy.R_HD_AOI_960_540);
                    Add(Resolution.HD1280x720, ResolutionProxy.R_HD_1280_720);
                    Add(Resolution.QXGA2048x1536, ResolutionProxy.R_QXGA);
                    // Listing order does not matter for the lookups, since each pair is looked up
                    // by its own key or value.
                    Add(Resolution.HD960x540, ResolutionProxy.R_HD_960_540);
            }
        }
    }
}

/*
 * Exposes a camera's video quality as ICaptureParameterVideoQuality by forwarding to a held
 * ICaptureParameterProxy. Quality reads and writes go through the static accessor
 * getCaptureParameterVideoQuality with the stored proxy, so the value lives only in the proxy.
 */
namespace CameraFeatures
{
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;

    /// <summary>
    /// This class implements the <see cref="ICaptureParameterVideoQuality"/> by forwarding all members
    /// to the given <see cref="ICaptureParameterProxy"/>.
    /// </summary>
    internal class VideoQualityParameter : ICaptureParameterVideoQuality, IProxyObjectHolder<ICaptureParameterProxy>
    {
        #region Private Fields

        // the proxy
        private readonly ICaptureParameterProxy _captureParameterVideoQualityProxy;

        #endregion


        public VideoQualityParameter(ICaptureParameterProxy proxy)
        {
            // Readonly, so the object stays bound to this one proxy from construction on.
            _captureParameterVideoQualityProxy = proxy;
        }


        #region ICaptureParameter Member

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterVideoQuality; }
        }

        #endregion


        #region ICaptureParameterVideoQuality Members

        /// <see cref="ICaptureParameterVideoQuality.Quality"/>
        public double Quality
        {
            // Read from the proxy on each access; nothing is cached here.
            get { return ICaptureParameterProxy.getCaptureParameterVideoQuality(ProxyObject).getVideoQuality(); }
            // The double is handed over as given, with no range check in this class.
            set { ICaptureParameterProxy.getCaptureParameterVideoQuality(ProxyObject).setVideoQuality(value); }
        }

        #endregion


        #region IProxyObjectHolder<> Members

        /// <inheritdoc/>
        public ICaptureParameterProxy ProxyObject
        {
            // The same reference that Quality uses, so both members act on one proxy.
            get { return _captureParameterVideoQualityProxy; }
        }

        /// <inheritdoc/>
        public void UpdateFromProxy()
        {
        }

        #endregion
    }
}

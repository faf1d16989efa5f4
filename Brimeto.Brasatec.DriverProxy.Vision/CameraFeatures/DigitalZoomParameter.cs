/*
 * Exposes a camera's digital zoom as ICaptureParameterVideoDigitalZoom by reading and writing
 * through a held ICaptureParameterProxy. The constructor stores the proxy, and every zoom member
 * then passes it to the static accessor getCaptureParameterVideoDigitalZoom on each call, so no
 * zoom value is kept locally.
 */
namespace CameraFeatures
{
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;

    /// <summary>
    /// This class implements the <see cref="ICaptureParameterVideoDigitalZoom"/> by forwarding all members
    /// to the given <see cref="ICaptureParameterProxy"/>.
    /// </summary>
    internal class DigitalZoomParameter : ICaptureParameterVideoDigitalZoom, IProxyObjectHolder<ICaptureParameterProxy>
    {
        #region Private Fields

        // the proxy
        private ICaptureParameterProxy _captureParameterVideoDigitalZoomProxy;

        #endregion


        public DigitalZoomParameter(ICaptureParameterProxy proxy)
        {
            // Goes through the private setter, so ProxyObject cannot be replaced from outside
            // after construction.
            ProxyObject = proxy;
        }


        #region ICaptureParameter Member

        public CaptureParameterType Type
        {
            // Constant whatever the proxy holds; it names which capture parameter interface this
            // object implements.
            get { return CaptureParameterType.CaptureParameterVideoDigitalZoom; }
        }

        #endregion


        #region ICaptureParameterVideoDigitalZoom Members

        /// <see cref="ICaptureParameterVideoDigitalZoom.NumberOfSteps"/>
        public int NumberOfSteps
        {
            // Read fresh from the proxy on every access, so the step count reflects the device as
            // it is now.
            get { return ICaptureParameterProxy.getCaptureParameterVideoDigitalZoom(ProxyObject).getNumberOfSteps(); }
        }

        /// <see cref="ICaptureParameterVideoDigitalZoom.ZoomStep"/>
        public int ZoomStep
        {
            get { return ICaptureParameterProxy.getCaptureParameterVideoDigitalZoom(ProxyObject).getZoomStep(); }
            // Written straight through, so a following ZoomStep read returns what the proxy
            // reports rather than a local copy.
            set { ICaptureParameterProxy.getCaptureParameterVideoDigitalZoom(ProxyObject).setZoomStep(value); }
        }

        /// <see cref="ICaptureParameterVideoDigitalZoom.GetMagnification"/>
        public double GetMagnification(int zoomStep)
        {
            // The step is passed unchanged, so magnification can be asked for any step, not only
            // the current ZoomStep.
            return ICaptureParameterProxy.getCaptureParameterVideoDigitalZoom(ProxyObject).getMagnification(zoomStep);
        }

        #endregion


        #region IProxyObjectHolder<> Members

        /// <inheritdoc/>
        public ICaptureParameterProxy ProxyObject
        {
            get { return _captureParameterVideoDigitalZoomProxy; }
            private set { _captureParameterVideoDigitalZoomProxy = value; }
        }

        /// <inheritdoc/>
        public void UpdateFromProxy()
        {
        }

        #endregion
    }
}

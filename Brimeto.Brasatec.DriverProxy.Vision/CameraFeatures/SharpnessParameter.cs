/*
 * Exposes a camera's sharpness setting as ICaptureParameterSharpness by delegating to a held
 * ICaptureParameterProxy. Each member calls the static accessor getCaptureParameterSharpness with
 * the stored proxy at the moment of use, so reads always come from the proxy and writes reach it
 * at once.
 */
namespace CameraFeatures
{
    using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
    using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
    using Brimeto.Brasatec.DriverProxy.Common.Bridge;

    /// <summary>
    /// This class implements the <see cref="ICaptureParameterSharpness"/> by forwarding all members
    /// to the given <see cref="ICaptureParameterProxy"/>.
    /// </summary>
    internal class SharpnessParameter : ICaptureParameterSharpness, IProxyObjectHolder<ICaptureParameterProxy>
    {
        #region Private Fields

        // the proxy
        private readonly ICaptureParameterProxy _captureParameterSharpnessProxy;

        #endregion


        public SharpnessParameter(ICaptureParameterProxy proxy)
        {
            // Stored once in a readonly field; ProxyObject returns this same reference for the
            // object's whole lifetime.
            _captureParameterSharpnessProxy = proxy;
        }


        #region ICaptureParameter Member

        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterSharpness; }
        }

        #endregion


        #region ICaptureParameterSharpness Members

        /// <see cref="ICaptureParameterSharpness.MaxSharpnessValue"/>
        public int MaxSharpnessValue
        {
            // Upper bound is queried from the proxy on each read rather than cached.
            get { return ICaptureParameterProxy.getCaptureParameterSharpness(ProxyObject).getMaxSharpnessValue(); }
        }

        /// <see cref="ICaptureParameterSharpness.SharpnessModifier"/>
        public int SharpnessModifier
        {
            get { return ICaptureParameterProxy.getCaptureParameterSharpness(ProxyObject).getSharpnessModifier(); }
            // The value goes to the proxy unchanged; any clamping to MaxSharpnessValue happens
            // there, not in this class.
            set { ICaptureParameterProxy.getCaptureParameterSharpness(ProxyObject).setSharpnessModifier(value); }
        }

        #endregion


        #region IProxyObjectHolder<> Members

        /// <inheritdoc/>
        public ICaptureParameterProxy ProxyObject
        {
            // Every sharpness member passes this reference to the accessor, so all of them act on
            // the same proxy.
            get { return _captureParameterSharpnessProxy; }
        }

        /// <inheritdoc/>
        public void UpdateFromProxy()
        {
        }

        #endregion
    }
}

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;
    using Wrapper;

    /// <summary>
    /// Class representing a ring of circular measurements.
    /// Rings cover a complete circumference (360 degree) about the vertical axis.
    /// </summary>
    public partial class FrameRing : Frame, IFrameRing
    {
        /// <summary>
        /// Proxy object of IFrameBounds.
        /// </summary>
        private IFrameBoundsProxy frameBoundsProxy
        {
            get
            {
                // Like the other proxy properties, this casts the proxy object on every access and
                // never caches the result.
                return IFrameProxy.getFrameBounds(this.ProxyObject);
            }
        }

        /// <summary>
        /// Proxy object of IFrameRing.
        /// </summary>
        private IFrameRingProxy frameRingProxy
        {
            get
            {
                return IFrameProxy.getFrameRing(this.ProxyObject);
            }
        }

        /// <summary>
        /// Proxy object of IFrameVerticalLimits.
        /// </summary>
        private IFrameVerticalLimitsProxy frameVerticalLimitsProxy
        {
            get
            {
                return IFrameProxy.getFrameVerticalLimits(this.ProxyObject);
            }
        }

        #region IFrameRing implementation
        
        /// <summary>
        /// Gets or sets the start vertical angle of the measurements.
        /// </summary>
        public double StartVerticalAngle
        {
            // Getters and setters go straight to the native ring proxy, so the wrapper holds no
            // angle state of its own.
            get { return this.frameRingProxy.getStartVerticalAngle(); }

            set { this.frameRingProxy.setStartVerticalAngle(value); }
        }

        /// <summary>
        /// Gets or sets the end vertical angles of the measured area.
        /// </summary>
        public double StopVerticalAngle
        {
            get { return this.frameRingProxy.getStopVerticalAngle(); }

            set { this.frameRingProxy.setStopVerticalAngle(value); }
        }

        #endregion

    }
}

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;
    using Wrapper;

    /// <summary>
    /// Class representing a frame of rectangular measurements.
    /// </summary>
    public class FrameRectangular : Frame, IFrameRectangular
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="proxyObject">Proxy object.</param>
        public FrameRectangular(IFrameProxy proxyObject) :
            base(FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()), proxyObject)
        {
        }

        /// <summary>
        /// Proxy object of IFrameRectangular.
        /// </summary>
        private IFrameRectangularProxy frameRectangualrProxy
        {
            // The cast is fetched again on every access instead of being cached, so each call
            // returns whatever the native proxy gives for this frame at that moment.
            get
            {
                return IFrameProxy.getFrameRectangular(this.ProxyObject);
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

        /// <summary>
        /// Proxy object of IFrameBounds.
        /// </summary>
        private IFrameBoundsProxy frameBoundsProxy
        {
            get
            {
                return IFrameProxy.getFrameBounds(this.ProxyObject);
            }
        }

        #region IFrameRectangular implementation

        /// <summary>
        /// Gets the pair of horizontal and vertical angles of the upper left corner of the
        /// rectangle.
        /// </summary>
        public HaVaAngles UpperLeftCorner
        {
            get
            {
                // Each read builds a new HaVaAngles from a fresh proxy call, so two reads can
                // differ if the frame was changed in between.
                HaVaAnglesProxy upperLeft = frameRectangualrProxy.getUpperLeftCorner();

                return new HaVaAngles(upperLeft.getHorizontalAngle(), upperLeft.getVerticalAngle());
            }
        }

        /// <summary>
        /// Gets the pair of horizontal and vertical angles of the lower right corner of the rectangle.
        /// </summary>
        public HaVaAngles LowerRightCorner
        {
            get
            {
                HaVaAnglesProxy lowerRight = frameRectangualrProxy.getLowerRightCorner();

                return new HaVaAngles(lowerRight.getHorizontalAngle(), lowerRight.getVerticalAngle());
            }
        }

        /// <summary>
        /// Set the opposite corners of the rectangle.
        /// </summary>
        /// <param name="upperleft">Pair of horizontal and vertical angles of the upper left corner of the rectangle.</param>
        /// <param name="lowerRight">Pair of horizontal and vertical angles of the lower right corner of the rectangle.</param>
        public void SetOppositeCorners(HaVaAngles upperleft, HaVaAngles lowerRight)
        {
            // Both corners are passed in one call so the rectangle is never left with only one
            // corner updated.
            frameRectangualrProxy.setOppositeCorners(new HaVaAnglesProxy(upperleft.HorizontalAngle, upperleft.VerticalAngle), new HaVaAnglesProxy(lowerRight.HorizontalAngle, lowerRight.VerticalAngle));
        }

        #endregion

        #region IFrameVerticalLimits implementation

        /// <summary>
        /// Gets the lower limit beyond which measurements are invalid.
        /// </summary>
        /// <returns>vertical low limit (rad)</returns>
        public double VerticalLimitMin
        {
            // The value comes straight from the native proxy on every read and is in radians.
            get { return this.frameVerticalLimitsProxy.getVerticalLimitMin(); }
        }

        /// <summary>
        /// Gets the upper limit beyond which measurements are invalid.
        /// </summary>
        /// <returns>vertical high limit (rad)</returns>
        public double VerticalLimitMax
        {
            get { return this.frameVerticalLimitsProxy.getVerticalLimitMax(); }
        }

        #endregion

        #region IFrameBounds implementation

        /// <summary>
        /// Rectangle containing all the measurements defining the frame,
        /// idential to IFrame implementation.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            // A rectangular frame is its own bounding rectangle, so this returns the same instance
            // rather than a copy.
            get { return this; }
        }

        /// <summary>
        /// Gets the angle from left to right across all measurements
        /// </summary>
        public double HorizontalSpan
        {
            // Spans are read from the bounds proxy each time, so they follow any change made
            // through SetOppositeCorners.
            get { return this.frameBoundsProxy.getHorizontalSpan(); }
        }

        /// <summary>
        /// Gets the angle from top to bottom across all measurements
        /// </summary>
        public double VerticalSpan
        {
            get { return this.frameBoundsProxy.getVerticalSpan(); }
        }

        #endregion
    }
}

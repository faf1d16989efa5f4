using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    /// <summary>
    /// Wraps a driver frame that covers the full scan range; it has no shape-specific properties,
    /// only limits and bounds.
    /// </summary>
    public class FrameFull : Frame, IFrameFull
    {

        /// <summary>
        /// The frame type comes from the proxy through the type map, so an unmapped driver type
        /// fails during construction.
        /// </summary>
        public FrameFull(IFrameProxy proxyObject)
            :
            base(Frame.FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()),
                proxyObject)
        {
        }

        private IFrameFullProxy ProxyObject_FrameFull
        {
            get { return IFrameProxy.getFrameFull(ProxyObject); }
        }

        private IFrameVerticalLimitsProxy ProxyObject_FrameVerticalLimits
        {
            get { return IFrameProxy.getFrameVerticalLimits(ProxyObject); }
        }

        private IFrameBoundsProxy ProxyObject_FrameBounds
        {
            get { return IFrameProxy.getFrameBounds(ProxyObject); }
        }

        /// <summary>
        /// The minimum boundary limit of the frame in the vertical direction.
        /// </summary>
        public double VerticalLimitMin
        {
            get { return ProxyObject_FrameVerticalLimits.getVerticalLimitMin(); }
        }

        /// <summary>
        /// The maximum boundary limit of the frame in the vertical direction.
        /// </summary>
        public double VerticalLimitMax
        {
            get { return ProxyObject_FrameVerticalLimits.getVerticalLimitMax(); }
        }

        /// <summary>
        /// The bounding frame of the full frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            // The bounding frame is wrapped as returned, with no clone and no null check, so a
            // null from the driver still yields a wrapper.
            get { return new FrameRectangular(ProxyObject_FrameBounds.getBoundingFrame()); }
        }

        /// <summary>
        /// The bounding frame's horizontal span.
        /// </summary>
        public double HorizontalSpan
        {
            get { return ProxyObject_FrameBounds.getHorizontalSpan(); }
        }

        /// <summary>
        /// The bounding frame's vertical span.
        /// </summary>
        public double VerticalSpan
        {
            get { return ProxyObject_FrameBounds.getVerticalSpan(); }
        }
    }
}

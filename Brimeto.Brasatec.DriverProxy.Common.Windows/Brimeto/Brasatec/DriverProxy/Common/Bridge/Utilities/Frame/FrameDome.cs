using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    /// <summary>
    /// Wraps a driver frame that describes a dome; every property reads through to the driver proxy
    /// on each access, so nothing is cached here.
    /// </summary>
    public class FrameDome : Frame, IFrameDome
    {

        /// <summary>
        /// The frame type is taken from the proxy itself through the type map, so an unmapped
        /// driver type fails here rather than later.
        /// </summary>
        public FrameDome(IFrameProxy proxyObject)
            :
            base(Frame.FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()),
                proxyObject)
        {
        }

        private IFrameDomeProxy ProxyObject_FrameDome
        {
            // Fetched on every access, so each read or write goes to the current driver object.
            get { return IFrameProxy.getFrameDome(ProxyObject); }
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
        /// The vertical angle of the dome frame.
        /// </summary>
        public double VerticalAngle
        {
            get { return ProxyObject_FrameDome.getVerticalAngle(); }
            set { ProxyObject_FrameDome.setVerticalAngle(value); }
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
        /// The bounding frame of the dome frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            // Unlike the planar and polygonal wrappers, the driver's bounding frame is wrapped
            // directly, without a clone or a null check.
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

using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    /// <summary>
    /// Wraps a ring driver frame, given by lower and upper Ha/Va angles plus a list of inner
    /// vertices.
    /// </summary>
    public partial class FrameRing : Frame, IFrameRing
    {

        public FrameRing(IFrameProxy proxyObject)
            :
            base(Frame.FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()),
                proxyObject)
        {
        }

        private IFrameRingProxy ProxyObject_FrameRing
        {
            get { return IFrameProxy.getFrameRing(ProxyObject); }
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
        /// The Ha/Va lower angle of the ring frame.
        /// </summary>
        public HaVaAngles LowerHaVaAngle
        {
            get
            {
                // Copied into a new HaVaAngles, so changing the returned value does not affect the
                // driver until it is assigned back.
                var HaVa = ProxyObject_FrameRing.getLowerHaVaAngle();
                return new HaVaAngles(HaVa.getHorizontalAngle(), HaVa.getVerticalAngle());
            }

            set
            {
                // The setter converts value into a new driver angle object, so later changes to
                // value do not reach the driver.
                var HaVa = new HaVaAnglesProxy(value.HorizontalAngle, value.VerticalAngle);
                ProxyObject_FrameRing.setLowerHaVaAngle(HaVa);
            }
        }

        /// <summary>
        /// The Ha/Va upper angle of the ring frame.
        /// </summary>
        public HaVaAngles UpperHaVaAngle
        {
            get
            {
                var HaVa = ProxyObject_FrameRing.getUpperHaVaAngle();
                return new HaVaAngles(HaVa.getHorizontalAngle(), HaVa.getVerticalAngle());
            }

            set
            {
                var HaVa = new HaVaAnglesProxy(value.HorizontalAngle, value.VerticalAngle);
                ProxyObject_FrameRing.setUpperHaVaAngle(HaVa);
            }
        }

        /// <summary>
        /// The list of Ha/Va angles represeting the inner vertices of the ring frame.
        /// </summary>
        public ICollection<HaVaAngles> InnerVertexList
        {
            get
            {
                // Each read builds a new list from the driver, so editing the result has no effect
                // until the property is assigned.
                var haVas = new List<HaVaAngles>();

                foreach (var haVa in ProxyObject_FrameRing.getInnerVertexList())
                {
                    haVas.Add(new HaVaAngles(haVa.getHorizontalAngle(), haVa.getVerticalAngle()));
                }
                return haVas;
            }

            set
            {
                HaVaAnglesProxy haVa;

                // Proxies are also kept in a managed list until the driver call returns, so the
                // managed wrappers stay referenced during the call.
                var haVaVector = new HaVaAnglesVector();
                var haVaList = new List<HaVaAnglesProxy>();
                // Null is taken as an empty list and clears the inner vertices.
                if (value != null)
                {
                    foreach (var h in value)
                    {
                        haVa = new HaVaAnglesProxy(h.HorizontalAngle, h.VerticalAngle);
                        haVaVector.Add(haVa);
                        haVaList.Add(haVa);
                    }
                }

                // Replaces every inner vertex at once, in the order of the input collection.
                ProxyObject_FrameRing.setInnerVertexList(haVaVector);
                haVaList.Clear();
            }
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
        /// The bounding frame of the ring frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            // Wrapped directly with no clone and no null check, as in the dome and full frames.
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

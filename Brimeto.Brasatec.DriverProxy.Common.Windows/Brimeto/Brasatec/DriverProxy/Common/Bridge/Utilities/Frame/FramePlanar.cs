/*
 * Presents a planar frame from the driver proxy as an IFramePlanar, reading each value from the
 * wrapped IFrameProxy on demand rather than storing it. Vertices are read and written through the
 * proxy's polygonal view. Vertical limits, spans and the bounding frame come from its
 * vertical-limits and bounds views, each fetched again through a static IFrameProxy accessor on
 * every access. Frame.MapFrame creates this class for FT_Planar proxies.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    public class FramePlanar : Frame, IFramePlanar
    {

        /// <summary>
        /// The base FrameType is mapped back from the proxy's own reported type, keeping FrameType
        /// consistent with the proxy.
        /// </summary>
        public FramePlanar(IFrameProxy proxyObject)
            :
            base(Frame.FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()),
                proxyObject)
        {
        }

        private IFramePlanarProxy ProxyObject_FramePlanar
        {
            get { return IFrameProxy.getFramePlanar(ProxyObject); }
        }

        /// <summary>
        /// The vertex list of a planar frame goes through this polygonal view, the same one
        /// PolygonalFrame uses.
        /// </summary>
        private IFramePolygonalProxy ProxyObject_FramePolygonal
        {
            get { return IFrameProxy.getFramePolygonal(ProxyObject); }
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
        /// The list of Ha/Va angles represeting the vertices of the polygonal frame.
        /// </summary>
        public ICollection<HaVaAngles> VertexList
        {
            get
            {
                // Each read copies the proxy's vertices into a new list, in proxy order. A change
                // to the returned collection only takes effect once it is assigned back through
                // the setter.
                var haVas = new List<HaVaAngles>();

                foreach (var haVa in ProxyObject_FramePolygonal.getVertexList())
                {
                    haVas.Add(new HaVaAngles(haVa.getHorizontalAngle(), haVa.getVerticalAngle()));
                }
                return haVas;
            }

            set
            {
                HaVaAnglesProxy haVa;

                var haVaVector = new HaVaAnglesVector();
                var haVaList = new List<HaVaAnglesProxy>();
                // With null, the loop is skipped and an empty vector is sent, which leaves the
                // proxy with no vertices.
                if (value != null)
                {
                    foreach (var h in value)
                    {
                        haVa = new HaVaAnglesProxy(h.HorizontalAngle, h.VerticalAngle);
                        haVaVector.Add(haVa);
                        haVaList.Add(haVa);
                    }
                }

                // The proxy's entire vertex list is replaced in a single call; vertices cannot be
                // added one at a time.
                ProxyObject_FramePolygonal.setVertexList(haVaVector);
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
        /// The bounding frame of the planar frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                var boundingFrame = ProxyObject_FrameBounds.getBoundingFrame();
                // A missing bounding frame gives null. Otherwise the clone() result is mapped by
                // type, and only rectangular or horizontal-complementary types survive the as-cast
                // to IFrameRectangular.
                return boundingFrame == null
                    ? null
                    : Frame.MapFrame(boundingFrame.clone()) as IFrameRectangular;
            }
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

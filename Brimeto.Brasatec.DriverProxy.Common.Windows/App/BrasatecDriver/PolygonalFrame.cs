/*
 * Presents a polygonal frame held by the driver proxy as an IFramePolygonal. Each value is read
 * from the wrapped IFrameProxy when it is asked for rather than stored. Vertical limits, spans and
 * the bounding frame come from separate views of that one proxy, which static IFrameProxy
 * accessors return anew on every access. Frame.MapFrame creates this class for FT_Polygonal
 * proxies.
 */
using System.Collections.Generic;
using Brimeto.Brasatec;
using Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;

namespace App.BrasatecDriver
{
    internal class PolygonalFrame : Frame, IFramePolygonal
    {
        /// <summary>
        /// The base FrameType is looked up from the type the proxy reports at construction, so the
        /// two always agree.
        /// </summary>
        public PolygonalFrame(IFrameProxy proxyObject)
            :
            base(FrameTypeMap.Map.MapValueToKey(proxyObject.getFrameType()),
                proxyObject)
        {
        }

        private IFrameBoundsProxy ProxyObject_FrameBounds
        {
            get
            {
                return IFrameProxy.getFrameBounds(ProxyObject);
            }
        }

        private IFrameVerticalLimitsProxy ProxyObject_FrameVerticalLimits
        {
            get
            {
                return IFrameProxy.getFrameVerticalLimits(ProxyObject);
            }
        }

        private IFramePolygonalProxy ProxyObject_FramePolygonal
        {
            get
            {
                return IFrameProxy.getFramePolygonal(ProxyObject);
            }
        }

        /// <summary>
        /// The minimum boundary limit of the frame in the vertical direction.
        /// </summary>
        public double VerticalLimitMin
        {
            get
            {
                return ProxyObject_FrameVerticalLimits.getVerticalLimitMin();
            }
        }

        /// <summary>
        /// The maximum boundary limit of the frame in the vertical direction.
        /// </summary>
        public double VerticalLimitMax
        {
            get
            {
                return ProxyObject_FrameVerticalLimits.getVerticalLimitMax();
            }
        }

        /// <summary>
        /// The bounding frame of the polygonal frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                var ipp = ProxyObject_FrameBounds.getBoundingFrame();
                // A null bounding frame stays null. Otherwise Frame.MapFrame wraps the clone()
                // result: rectangular and horizontal-complementary types become a
                // FrameRectangular, and any other mapped type turns into null through the as-cast.
                return (ipp == null) ? null : Frame.MapFrame(ipp.clone()) as IFrameRectangular;
            }
        }

        /// <summary>
        /// The bounding frame's horizontal span.
        /// </summary>
        public double HorizontalSpan
        {
            get
            {
                return ProxyObject_FrameBounds.getHorizontalSpan();
            }
        }

        /// <summary>
        /// The bounding frame's vertical span.
        /// </summary>
        public double VerticalSpan
        {
            get
            {
                return ProxyObject_FrameBounds.getVerticalSpan();
            }
        }

        /// <summary>
        /// The list of Ha/Va angles represeting the vertices of the polygonal frame.
        /// </summary>
        public ICollection<HaVaAngles> VertexList
        {
            get
            {
                // A new list is built on every read, in the proxy's order. For example, proxy
                // vertices (10, 20) and (30, 40) give two HaVaAngles in that order. Editing the
                // returned list leaves the proxy unchanged, so changes must be assigned back.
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
                // A null value adds nothing, so the proxy receives an empty vector and ends up
                // with no vertices.
                if (value != null)
                {
                    foreach (var h in value)
                    {
                        haVa = new HaVaAnglesProxy(h.HorizontalAngle,h.VerticalAngle);
                        haVaVector.Add(haVa);
                        haVaList.Add(haVa);
                    }
                }

                // The whole vector replaces the proxy's vertex list in one call.
                ProxyObject_FramePolygonal.setVertexList(haVaVector);
                haVaList.Clear();
            }
        }
    }
}

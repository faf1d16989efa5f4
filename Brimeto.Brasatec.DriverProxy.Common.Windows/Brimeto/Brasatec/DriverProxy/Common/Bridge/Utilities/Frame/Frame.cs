using System;
using App.BrasatecDriver;
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverProxy.Common.Wrapper;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.DriverProxy.Common.Bridge.Utilities.Frame
{
    /// <summary>
    /// Base wrapper that pairs an interface frame type with the driver proxy it reads from.
    /// Subclasses add views of the same proxy for each shape.
    /// </summary>
    public class Frame : IFrame, IProxyObjectHolder<IFrameProxy>
    {
        #region A: Internals

        ///<summary>
        /// Frame Type.
        ///</summary>
        private readonly FrameType _frameType;

        ///<summary>
        /// Underlying Proxy Object.
        ///</summary>
        private readonly IFrameProxy _proxyObject;

        /// <summary>
        /// The caller must pass a type that matches the proxy; subclasses derive it from the proxy
        /// through FrameTypeMap.
        /// </summary>
        public Frame(FrameType frameType, IFrameProxy proxyObject)
        {
            _frameType = frameType;
            _proxyObject = proxyObject;
        }

        ///<summary>
        /// Indicates whether the current object is equal to another frame object.
        ///</summary>
        public bool Equals(IFrame other)
        {
            // Equality depends on the driver objects, not on the wrappers: two wrappers over equal
            // proxies compare equal. A null or a frame that holds no proxy gives false.
            var frame = other as IProxyObjectHolder<IFrameProxy>;
            return frame != null && frame.ProxyObject.equals(ProxyObject);
        }

        #endregion

        #region B: IFrame Interface

        /// <summary>
        /// The Frame Type.
        /// </summary>
        public FrameType FrameType
        {
            get { return _frameType; }
        }

        #endregion

        #region C: IProxyObjectHolder Interface

        /// <summary>
        /// The underlying proxy object wrapper.
        /// </summary>
        public IFrameProxy ProxyObject
        {
            get { return _proxyObject; }
        }

        #endregion

        #region D: Overridable Methods

        ///<summary>
        ///  Updates the CLR objects with the values in similar objects in the session layer
        ///</summary>
        public virtual void UpdateFromProxy()
        {

        }

        #endregion

        #region E: Custom Class Methods

        #region Nested type: FrameTypeMap

        /// <summary>
        /// Provides a look-up between driver bridge enum and the proxy enum for FrameType.
        /// </summary>
        public class FrameTypeMap : MappingTable<FrameTypeMap, FrameType, FrameTypeProxy>
        {
            protected override void Fill()
            {

                Add(FrameType.FT_Rectangular, FrameTypeProxy.FT_Rectangular);

                // Both rectangular kinds keep their own entries so the exact type survives a round
                // trip, even though MapFrame gives both the same wrapper.
                Add(FrameType.FT_RectangularHorizontalComplementary,
                    FrameTypeProxy.FT_RectangularHorizontalComplementary);

                Add(FrameType.FT_Polygonal, FrameTypeProxy.FT_Polygonal);

                Add(FrameType.FT_Planar, FrameTypeProxy.FT_Planar);

                Add(FrameType.FT_Dome, FrameTypeProxy.FT_Dome);

                Add(FrameType.FT_Ring, FrameTypeProxy.FT_Ring);

                Add(FrameType.FT_Full, FrameTypeProxy.FT_Full);
            }
        }

        #endregion

        #endregion

        #region F: Static Methods

        /// <summary>
        /// Converts IFrameProxy to IFrame.
        /// </summary>
        /// <param name="proxyObject">
        /// Proxy object to be converted.
        /// </param>
        /// <returns>
        /// Converted IFrame.
        /// </returns>
        /// <exception cref="ArgumentException">
        /// Thrown when attempting to convert a unsupported FrameTypeProxy.
        /// </exception>
        public static IFrame MapFrame(IFrameProxy proxyObject)
        {
            switch (proxyObject.getFrameType())
            {
                case FrameTypeProxy.FT_Rectangular:
                // Both rectangular kinds share one wrapper, and the constructor keeps the exact
                // type from the map.
                case FrameTypeProxy.FT_RectangularHorizontalComplementary:
                {
                    return new FrameRectangular(proxyObject);
                }

                case FrameTypeProxy.FT_Polygonal:
                {
                    return new PolygonalFrame(proxyObject);
                }

                case FrameTypeProxy.FT_Planar:
                {
                    return new FramePlanar(proxyObject);
                }

                case FrameTypeProxy.FT_Dome:
                {
                    return new FrameDome(proxyObject);
                }

                case FrameTypeProxy.FT_Ring:
                {
                    return new FrameRing(proxyObject);
                }

                case FrameTypeProxy.FT_Full:
                {
                    return new FrameFull(proxyObject);
                }

                // Driver types with no case here are rejected with ArgumentException instead of
                // falling back to the base Frame.
                default:
                {
                    var msg = new ArgumentException("Unsupported frame type.");
                    throw msg;
                }
            }
        }

        #endregion
    }
}

using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    /// <summary>
    /// Dome frame.
    /// </summary>
    public class FrameDome : FrameBase, IFrameDome
    {
        /// <summary>
        /// Not range-checked against the vertical limits, and defaults to 0 until set.
        /// </summary>
        double _verticalAngle;

        /// <summary>
        /// <inheritdoc cref="FrameDome"/>
        /// </summary>
        /// <param name="verticalLimitMin">Minimum vertical limit radians relative to Z axis clockwise, bigger than 0 and smaller than verticalLimitMax.</param>
        /// <param name="verticalLimitMax">Maximum vertical limit radians relative to Z axis clockwise, bigger than verticalLimitMin and smaller than Pi.</param>
        public FrameDome(double verticalLimitMin, double verticalLimitMax)
            : base(verticalLimitMin, verticalLimitMax)
        { }

        /// <summary>
        /// <see cref="FrameType.Dome"/>
        /// </summary>
        public FrameType FrameType { get { return FrameType.Dome; } }

        /// <summary>
        /// Dome bottom vertical angle, radians relative to Z axis, bigger than VerticalLimitMin and smaller than VerticalLimitMax.
        /// </summary>
        public double VerticalAngle
        {
            get { return _verticalAngle; }
            set { _verticalAngle = value; }
        }

        #region IFrameBounds

        /// <summary>
        /// Rectangular defining the widest frame partly limited by this frame. 
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                // A new rectangle is built on each access, so HorizontalSpan and VerticalSpan each
                // build their own.
                var frame = new FrameRectangular(VerticalLimitMin, VerticalLimitMax);
                // The box runs from the zenith at 0 down to the dome bottom at VerticalAngle
                // across a full 2 Pi turn; VerticalLimitMin is not used as its top.
                frame.SetOppositeCorners(new HaVaAngles(0, 0), new HaVaAngles(2 * Math.PI, VerticalAngle));
                return frame;
            }
        }

        /// <summary>
        /// Horizontal angle covered by the bounding area.
        /// </summary>
        public double HorizontalSpan { get { return BoundingFrame.HorizontalSpan; } }

        /// <summary>
        /// Vertical angle covered by the bounding area.
        /// </summary>
        public double VerticalSpan { get { return BoundingFrame.VerticalSpan; } }

        #endregion
    }
}

using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    /// <summary>
    /// Full frame.
    /// </summary>
    public class FrameFull : FrameBase, IFrameFull
    {
        /// <summary>
        /// <inheritdoc cref="FrameFull"/>
        /// </summary>
        /// <param name="min">Minimum vertical limit radians relative to Z axis clockwise, bigger than 0 and smaller than verticalLimitMax.</param>
        /// <param name="max">Maximum vertical limit radians relative to Z axis clockwise, bigger than verticalLimitMin and smaller than Pi.</param>
        public FrameFull(double min, double max)
            : base(min, max)
        { }

        /// <summary>
        /// <see cref="FrameType.Full"/>
        /// </summary>
        public FrameType FrameType { get { return FrameType.Full; } }

        /// <inheritdoc cref="FrameBase.Equals(IFrame)"/>
        public override bool Equals(IFrame other)
        {
            // The base check compares limits only; this override also needs the frame types to
            // match.
            if (!base.Equals(other))
            {
                return false;
            }
            // other is not null here because the base call returned false for null.
            return FrameType == other.FrameType;
        }

        #region IFrameBounds

        /// <summary>
        /// Rectangular defining the widest frame partly limited by this frame.
        /// </summary>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                // Unlike the dome, the box is limited on both sides by the vertical limits.
                var frame = new FrameRectangular(VerticalLimitMin, VerticalLimitMax);
                frame.SetOppositeCorners(new HaVaAngles(0, VerticalLimitMin), new HaVaAngles(2 * Math.PI, VerticalLimitMax));
                return frame;
            }
        }

        /// <summary>
        /// Horizontal angle covered by the bounding area.
        /// </summary>
        public double HorizontalSpan { get { return 2 * Math.PI; } }

        /// <summary>
        /// Vertical angle covered by the bounding area.
        /// </summary>
        public double VerticalSpan { get { return VerticalLimitMax - VerticalLimitMin; } }

        #endregion
    }
}

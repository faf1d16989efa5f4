/*
 * Holds a vertical angle band, in radians from the Z axis, that is checked once in the constructor
 * and cannot change afterwards. It exposes the band through IFrameVerticalLimits.
 * EnsureVertexIsValid tests a single vertex against fixed angle ranges and then against this band.
 * EnsureSuccessiveVerticesAreValid tests the horizontal jump between two neighbouring vertices.
 * Equals treats two frames as equal when their limits match. The dome and full frames derive from
 * this class and build their bounding rectangles from these limits.
 */
using System;
using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.Utilities.Frame;
using Brimeto.Brasatec.Interfaces.Utilities.Types;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    /// <summary>
    /// Base class for all frame types.
    /// </summary>
    public class FrameBase : IFrameVerticalLimits
    {
        /// <summary>
        /// Readonly, so the band accepted by the constructor's checks stays the band for the life
        /// of the frame.
        /// </summary>
        readonly double _verticalLimitMin;
        readonly double _verticalLimitMax;

        /// <summary>
        /// <inheritdoc cref="FrameBase"/>
        /// </summary>
        /// <param name="verticalLimitMin">Minimum vertical limit radians relative to Z axis clockwise, bigger than 0 and smaller than verticalLimitMax.</param>
        /// <param name="verticalLimitMax">Maximum vertical limit radians relative to Z axis clockwise, bigger than verticalLimitMin and smaller than Pi.</param>
        public FrameBase(double verticalLimitMin, double verticalLimitMax)
        {
            // Each limit is first checked on its own against [0, π]. The comparisons are strict,
            // so exactly 0 and exactly π are accepted even though the messages say "bigger" and
            // "lower".
            if (verticalLimitMin < 0)
            {
                throw new ArgumentOutOfRangeException("verticalLimitMin", "Vertical angle should be bigger than zero radian relative to Z axis.");
            }

            if (verticalLimitMin > Math.PI)
            {
                throw new ArgumentOutOfRangeException("verticalLimitMin", "Vertical angle should be lower than Pi radians relative to Z axis.");
            }

            if (verticalLimitMax < 0)
            {
                throw new ArgumentOutOfRangeException("verticalLimitMax", "Vertical angle should be bigger than zero radian relative to Z axis.");
            }

            if (verticalLimitMax > Math.PI)
            {
                throw new ArgumentOutOfRangeException("verticalLimitMax", "Vertical angle should be lower than Pi radians relative to Z axis.");
            }

            // The order check runs only after both limits are in range. Equal limits pass and give
            // a band of zero height. A failure here is reported against verticalLimitMax.
            if (verticalLimitMin > verticalLimitMax)
            {
                throw new ArgumentOutOfRangeException("verticalLimitMax", "verticalLimitMax should be bigger than verticalLimitMin.");
            }

            _verticalLimitMin = verticalLimitMin;
            _verticalLimitMax = verticalLimitMax;
        }

        #region IFrameVerticalLimits

        /// <inheritdoc cref="IFrameVerticalLimits.VerticalLimitMin" />
        public double VerticalLimitMin { get { return _verticalLimitMin; } }

        /// <inheritdoc cref="IFrameVerticalLimits.VerticalLimitMax" />
        public double VerticalLimitMax { get { return _verticalLimitMax; } }

        #endregion

        #region validation methods

        /// <summary>
        /// Throws ArgumentException when incompatible vertice, when incompatible value.
        /// </summary>
        /// <param name="vertex"></param>
        public void EnsureVertexIsValid(HaVaAngles vertex)
        {
            // Checks run in order and the first failure throws, so an empty vertex is reported
            // before any range message.
            if (vertex.IsEmpty)
            {
                throw new ArgumentException("vertex must be initialized with horizontal and vertical values");
            }
            if (vertex.HorizontalAngle < 0)
            {
                throw new ArgumentOutOfRangeException("vertex", "Horizontal angle should be bigger than zero radian relative to Y axis clockwise.");
            }
            // 2 * π * 2 is about 12.566, so horizontal angles up to two full turns are accepted.
            // This leaves room for vertices shifted by 2π, as the message in
            // EnsureSuccessiveVerticesAreValid suggests.
            if (vertex.HorizontalAngle > 2 * Math.PI * 2)
            {
                throw new ArgumentOutOfRangeException("vertex", "Horizontal angle should be lower than 4Pi radians relative to Y axis clockwise.");
            }
            if (vertex.VerticalAngle < 0)
            {
                throw new ArgumentOutOfRangeException("vertex", "Vertical angle should be bigger than zero radian relative to Z axis.");
            }
            if (vertex.VerticalAngle > Math.PI)
            {
                throw new ArgumentOutOfRangeException("vertex", "Vertical angle should be lower than Pi radians relative to Z axis.");
            }
            // The absolute [0, π] check comes before the frame's own band. For example, with
            // limits 0.2 and 1.4, a vertical angle of 1.5 passes the π check but fails here.
            if (vertex.VerticalAngle < VerticalLimitMin)
            {
                throw new ArgumentOutOfRangeException("vertex", "At least one of the vertices vertical angle is lower than the minimal value.");
            }
            if (vertex.VerticalAngle > VerticalLimitMax)
            {
                throw new ArgumentOutOfRangeException("vertex", "At least one of the vertices vertical angle is greater than the maximal value.");
            }
        }

        /// <summary>
        /// Throws ArgumentException when incompatible vertice, when incompatible value.
        /// </summary>
        /// <param name="v1"></param>
        /// <param name="v2"></param>
        public void EnsureSuccessiveVerticesAreValid(HaVaAngles v1, HaVaAngles v2)
        {
            // Only the horizontal angles of the two vertices are compared. Their vertical angles
            // are not checked by this method.
            if (v1.IsEmpty || v2.IsEmpty)
            {
                throw new ArgumentException("vertices must be initialized with horizontal and vertical values.");
            }
            // Example: horizontal angles 0.5 and 7.0 differ by 6.5, which is more than 2π (about
            // 6.283), so this throws. Angles 0.5 and 6.7 differ by 6.2 and pass. A difference of
            // exactly 2π also passes.
            if (Math.Abs(v1.HorizontalAngle - v2.HorizontalAngle) > 2 * Math.PI)
            {
                throw new ArgumentOutOfRangeException("v1", "At least one of the edge has an horizontal span greater than 2Pi, retrieve or add 2Pi to a part of the polygon to avoid this situation.");
            }
        }

        #endregion

        #region IFrame implementation

        /// <summary>
        /// Checks that underlying type and frame limits are the same.
        /// </summary>
        /// <param name="other"></param>
        /// <returns></returns>
        public virtual bool Equals(IFrame other)
        {
            if (other == null)
            {
                return false;
            }
            // Only the vertical limits are compared here, so any IFrame that implements
            // IFrameVerticalLimits with the same limits counts as equal, whatever its frame type.
            // FrameFull adds a frame type check on top of this.
            var otherAsFrameVertical = other as IFrameVerticalLimits;
            if (otherAsFrameVertical == null)
            {
                return false;
            }
            // double.Epsilon is the smallest positive double, so this tolerance asks for a
            // practically exact match. Limits reached by different arithmetic can therefore
            // compare unequal.
            if (Math.Abs(VerticalLimitMin - otherAsFrameVertical.VerticalLimitMin) > double.Epsilon)
            {
                return false;
            }
            if (Math.Abs(VerticalLimitMax - otherAsFrameVertical.VerticalLimitMax) > double.Epsilon)
            {
                return false;
            }
            return true;
        }

        #endregion
    }
}

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    using System;
    using Brimeto.Brasatec;
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;

    /// <summary>
    /// A class to specify a rectangular frame
    /// </summary>
    public partial class FrameRectangular : FrameBase, IFrameRectangular
    {
        /// <summary>
        /// The upper-left corner
        /// </summary>
        private HaVaAngles upperLeftCorner;

        /// <summary>
        /// The lower-right corner
        /// </summary>
        private HaVaAngles lowerRightCorner;

        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRectangular" /> class.
        /// The frame horizontally starts at zero.
        /// </summary>
        /// <param name="verticalLimitMin">The minimum for the vertical limit</param>
        /// <param name="verticalLimitMax">The maximum for the vertical limit</param>
        public FrameRectangular(double verticalLimitMin, double verticalLimitMax)
            : base(verticalLimitMin, verticalLimitMax)
        {
            // Starts as a full 0 to 2*Pi band between the two vertical limits, so a new frame is
            // never empty.
            this.SetOppositeCorners(new HaVaAngles(0, this.VerticalLimitMin), new HaVaAngles(2 * Math.PI, verticalLimitMax));
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRectangular" /> class based on a bounded polygonal frame
        /// </summary>
        /// <param name="boundedPolygon">A polygonal frame..</param>
        public FrameRectangular(IFramePolygonal boundedPolygon)
            : this(boundedPolygon.VerticalLimitMin, boundedPolygon.VerticalLimitMax)
        {
            var bounds = boundedPolygon.BoundingFrame;
            this.SetOppositeCorners(bounds.UpperLeftCorner, bounds.LowerRightCorner);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRectangular"/> class.
        /// </summary>
        protected FrameRectangular()
            : this(0, Math.PI)
        {
        }

        /// <inheritdoc />
        public virtual FrameType FrameType
        {
            get
            {
                return FrameType.Rectangular;
            }
        }

        /// <inheritdoc />
        public bool IsValid
        {
            get
            {
                // A frame with zero width or zero height is invalid; both spans must be strictly
                // positive.
                return this.HorizontalSpan > 0 && this.VerticalSpan > 0;
            }
        }

        /// <summary>
        /// Gets the upper-left corner defining the frame.
        /// </summary>
        public HaVaAngles UpperLeftCorner
        {
            get
            {
                return this.upperLeftCorner;
            }
        }

        /// <summary>
        /// Gets the lower-right corner defining the frame.
        /// </summary>
        public HaVaAngles LowerRightCorner
        {
            get
            {
                return this.lowerRightCorner;
            }
        }

        /// <inheritdoc />
        /// <remarks>In the case of a rectangular frame, the bounding frame is the frame itself</remarks>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                return this;
            }
        }

        /// <inheritdoc />
        public double VerticalSpan
        {
            get
            {
                // Math.Abs keeps the height positive whichever corner holds the larger vertical
                // angle.
                return Math.Abs(this.LowerRightCorner.VerticalAngle - this.UpperLeftCorner.VerticalAngle);
            }
        }

        /// <inheritdoc />
        public void SetOppositeCorners(HaVaAngles upperleft, HaVaAngles lowerRight)
        {
            // Both corners are checked, and checked as a pair, before either field changes, so a
            // rejected pair leaves the old corners in place.
            this.EnsureVertexIsValid(upperleft);
            this.EnsureVertexIsValid(lowerRight);
            this.EnsureSuccessiveVerticesAreValid(upperleft, lowerRight);

            // Fresh copies are stored, so callers keep no handle on the stored corners.
            this.upperLeftCorner = new HaVaAngles(upperleft.HorizontalAngle, upperleft.VerticalAngle);
            this.lowerRightCorner = new HaVaAngles(lowerRight.HorizontalAngle, lowerRight.VerticalAngle);
        }

        /// <inheritdoc/>
        public override bool Equals(IFrame other)
        {
            if (!base.Equals(other))
            {
                return false;
            }

            if (this.FrameType != other.FrameType)
            {
                return false;
            }

            // Two frames match only when both vertical limits, FrameType and both corners are
            // equal.
            var frame = other as FrameRectangular;
            if (frame == null)
            {
                return false;
            }

            if (!this.UpperLeftCorner.Equals(frame.UpperLeftCorner))
            {
                return false;
            }

            if (!this.LowerRightCorner.Equals(frame.LowerRightCorner))
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Keeps the computed angle value between 0 and 2PI
        /// </summary>
        /// <param name="angle">The angle to normalized (radians).</param>
        /// <returns>The angle keeped between 0 and 2PI</returns>
        private static double KeepPositive(double angle)
        {
            // Example: 7.0 becomes about 0.717 and -1.0 becomes about 5.283. Exactly 2*Pi is kept
            // as it is, so the result lies in [0, 2*Pi].
            double wrapped = angle;
            while (wrapped > 2 * Math.PI)
            {
                wrapped -= 2 * Math.PI;
            }

            while (wrapped < 0)
            {
                wrapped += 2 * Math.PI;
            }

            return wrapped;
        }
    }
}

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Utilities.Frame
{
    using Brimeto.Brasatec.Interfaces.Utilities.Frame;
    using Brimeto.Brasatec.Interfaces.Utilities.Types;

    /// <summary>
    /// A class to specify a ring frame.
    /// </summary>
    public class FrameRing : FrameBase, IFrameRing
    {
        /// <summary>
        /// The starting vertical angle
        /// </summary>
        private double start;

        /// <summary>
        /// The ending vertical angle.
        /// </summary>
        private double stop;

        /// <summary>
        /// Initializes a new instance of the <see cref="FrameRing"/> class.
        /// </summary>
        /// <param name="min">The minimum for the vertical limit</param>
        /// <param name="max">The maximum for the vertical limit</param>
        public FrameRing(double min, double max)
            : base(min, max)
        {
        }

        /// <inheritdoc/>
        public FrameType FrameType
        {
            get
            {
                return FrameType.Ring;
            }
        }

        /// <inheritdoc/>
        public override bool Equals(IFrame other)
        {
            if (!base.Equals(other))
            {
                return false;
            }

            // A ring has no corners of its own, so base equality plus the type decides,
            // together with StartVerticalAngle and StopVerticalAngle when the other frame is a ring.
            var ring = other as IFrameRing;
            return this.FrameType == other.FrameType
                && (ring == null || (this.StartVerticalAngle == ring.StartVerticalAngle && this.StopVerticalAngle == ring.StopVerticalAngle));
        }

        /// <inheritdoc/>
        public IFrameRectangular BoundingFrame
        {
            get
            {
                // A new rectangle is built on every read, spanning 0 to 2*Pi horizontally between
                // the start and stop angles.
                var result = new FrameRectangular(this.VerticalLimitMin, this.VerticalLimitMax);
                // SetOppositeCorners validates the start and stop angles here, so out-of-range
                // values surface on this read and not when they are set.
                result.SetOppositeCorners(new HaVaAngles(0, this.StartVerticalAngle), new HaVaAngles(2 * System.Math.PI, this.StopVerticalAngle));
                return result;
            }
        }

        /// <inheritdoc/>
        public double HorizontalSpan
        {
            get
            {
                return this.BoundingFrame.HorizontalSpan;
            }
        }

        /// <inheritdoc/>
        public double VerticalSpan
        {
            get
            {
                return this.BoundingFrame.VerticalSpan;
            }
        }

        /// <summary>
        /// Gets or sets the vertical angle which specifies the lower limit.
        /// </summary>
        public double StartVerticalAngle
        {
            get
            {
                return this.start;
            }

            set
            {
                // Stored without any check; both angles stay 0 until they are set.
                this.start = value;
            }
        }

        /// <summary>
        /// Gets or sets the vertical angle which specifies the higher limit.
        /// </summary>
        public double StopVerticalAngle
        {
            get
            {
                return this.stop;
            }

            set
            {
                this.stop = value;
            }
        }
    }
}

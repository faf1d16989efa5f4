using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors
{
    /// <summary>
    /// Represents a collimation error.
    /// </summary>
    public abstract class CollimationErrorBase : ICollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CollimationErrorBase"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        protected CollimationErrorBase(double horizontalAngle, double verticalAngle)
        {
            // Both angles are stored unchecked and cannot change after construction. The laser,
            // optical and tracker subclasses add no state. They differ only in the marker
            // interface they implement, so two instances with equal angles are told apart solely
            // by their type.
            VerticalAngle = verticalAngle;
            // The constructor takes the horizontal angle first. Every derived constructor forwards
            // its arguments in that same order, so changing the base order would swap the angles
            // in all of them.
            HorizontalAngle = horizontalAngle;
        }

        /// <summary>
        /// Gets or sets the horizontal angle.
        /// </summary>
        /// <value>The horizontal angle.</value>
        public double HorizontalAngle { get; private set; }

        /// <summary>
        /// Gets or sets the vertical angle.
        /// </summary>
        /// <value>The vertical angle.</value>
        public double VerticalAngle { get; private set; }
    }

    /// <summary>
    /// Represents a collimation error for a Green High Power Laser (GHPL).
    /// </summary>
    public class GreenHighPowerLaserCollimationError : CollimationErrorBase, IGreenHighPowerLaserCollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="GreenHighPowerLaserCollimationError"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        public GreenHighPowerLaserCollimationError(double horizontalAngle, double verticalAngle)
            : base(horizontalAngle, verticalAngle)
        {
        }
    }

    /// <summary>
    /// Represents a collimation error for the optical plummet.
    /// </summary>
    public class OpticalCollimationError : CollimationErrorBase, IOpticalCollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="OpticalCollimationError"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        public OpticalCollimationError(double horizontalAngle, double verticalAngle)
            : base(horizontalAngle, verticalAngle)
        {
        }
    }

    /// <summary>
    /// Represents a collimation error for the tracker.
    /// </summary>
    public class TrackerCollimationError : CollimationErrorBase, ITrackerCollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="TrackerCollimationError"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        public TrackerCollimationError(double horizontalAngle, double verticalAngle)
            : base(horizontalAngle, verticalAngle)
        {
        }
    }
}

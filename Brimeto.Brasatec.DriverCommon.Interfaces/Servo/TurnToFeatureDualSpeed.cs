using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
    /// <summary>
    /// Specific TurnToFeature for vertical and horizontal angle speed
    /// </summary>
    public class TurnToFeatureDualSpeed : ITurnToFeatureDualSpeed
    {
        private double verticalAngleSpeed;
        private double horizontalAngleSpeed;
        private double maximumSpeed;

        /// <summary>
        /// Constructor for setting the maximum speed of all enclosed speeds in this feature
        /// </summary>
        /// <param name="maximumSpeed">Maximum speed of instrument</param>
        public TurnToFeatureDualSpeed(double maximumSpeed)
        {
            // The maximum can be set only here, so it caps both speeds for the life of the object.
            MaximumSpeed = maximumSpeed;
        }

        /// <summary>
        /// Gets and sets the vertical angle speed
        /// </summary>
        /// <remarks>If value is bigger than MaximumSpeed then MaximumSpeed is set.</remarks>
        public virtual double VerticalAngleSpeed
        {
            get { return verticalAngleSpeed; }
            // Only the upper bound is enforced: values at or below MaximumSpeed, including
            // negatives, are stored as given. For example, with a maximum of 10, setting 12 stores
            // 10 and setting 4 stores 4. NaN fails the comparison and is stored as MaximumSpeed.
            set { verticalAngleSpeed = ( value <= MaximumSpeed ) ? value : MaximumSpeed; }
        }

        /// <summary>
        /// Gets and sets the horizontal angle speed
        /// </summary>
        /// <remarks>If value is bigger than MaximumSpeed then MaximumSpeed is set.</remarks>
        public virtual double HorizontalAngleSpeed
        {
            get { return horizontalAngleSpeed; }
            // Same clamp as the vertical speed: with a maximum of 10, setting 15 stores 10.
            set { horizontalAngleSpeed = ( value <= MaximumSpeed ) ? value : MaximumSpeed; }
        }

        /// <summary>
        /// Gets the maximum speed of the instrument.
        /// </summary>
        public double MaximumSpeed
        {
            get { return maximumSpeed; }
            // Private, so the maximum can be set only through the constructor.
            private set { maximumSpeed = value; }
        }

        public TurnToFeatureType Type
        {
            get { return TurnToFeatureType.DualSpeed; }
        }
    }
}

using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
    /// <summary>
    /// Specific TurnToFeature for setting motor speed
    /// </summary>
    public class TurnToFeatureSpeed : ITurnToFeatureSpeed
    {
        private double speed;
        private double maximumSpeed;

        /// <summary>
        /// Constructor for setting the maximum speed of this feature
        /// </summary>
        /// <param name="maximumSpeed">Maximum defined speed of instrument</param>
        public TurnToFeatureSpeed(double maximumSpeed)
        {
            // The maximum can be set only here, so it caps Speed for the life of the object.
            MaximumSpeed = maximumSpeed;
        }

        /// <summary>
        /// Gets and sets the speed of the motor
        /// </summary>
        /// <remarks>If value is bigger than MaximumSpeed then MaximumSpeed is set.</remarks>
        public virtual double Speed
        {
            get { return speed; }
            // Only the upper bound is enforced. With a maximum of 5, setting 8 stores 5 and
            // setting 3 stores 3. NaN fails the comparison and becomes 5.
            set { speed = ( value <= MaximumSpeed ) ? value : MaximumSpeed; }
        }

        /// <summary>
        /// Gets the maximum speed of this instrument.
        /// </summary>
        public double MaximumSpeed
        {
            get { return maximumSpeed; }
            // Private, so the maximum can be set only through the constructor.
            private set { maximumSpeed = value; }
        }

        public TurnToFeatureType Type
        {
            get { return Brimeto.Brasatec.Interfaces.Servo.TurnToFeatureType.Speed; }
        }
    }
}

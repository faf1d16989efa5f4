using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
    /// <summary>
    /// Specific TurnToFeature for sloping distance
    /// </summary>
    public class TurnToFeatureServoFocus : ITurnToFeatureServoFocus
    {
        private double slopeDistance;

        /// <summary>
        /// Gets and sets the slope distance used for servo focus
        /// </summary>
        public virtual double SlopeDistance
        {
            get { return slopeDistance; }
            // Stored as given; no range is enforced here.
            set { slopeDistance = value; }
        }

        public TurnToFeatureType Type
        {
            get 
            { 
                // Fixed, so the feature type always matches this class.
                return TurnToFeatureType.ServoFocus;    
            }
        }
    }
}

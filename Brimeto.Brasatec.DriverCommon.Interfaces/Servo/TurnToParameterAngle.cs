using System;
using Brimeto.Brasatec.Interfaces.Servo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Servo
{
    /// <summary>
    ///     Specific TurnToParameter where the direction for turning the servo is either horizontal, vertical, 
    ///     or both horizontal and vertical angles as spherical angle values
    /// </summary>
    public class TurnToParameterAngle : ITurnToParameterAngle
    {
        private SphericalAngles angles;
        private double minLimitVerticalAngle;
        private double maxLimitVerticalAngle;
        private double minLimitVerticalAngleF2;
        private double maxLimitVerticalAngleF2;

        /// <summary>
        ///     Constructor initializing the vertical angle limits
        /// </summary>
        /// <param name="minLimitVerticalAngle">Coerce value to be the min vertical angle</param>
        /// <param name="maxLimitVerticalAngle">Coerce value to be the max vertical angle</param>
        /// <param name="minLimitVerticalAngleF2">Coerce value to be the min vertical angle</param>
        /// <param name="maxLimitVerticalAngleF2">Coerce value to be the max vertical angle</param>
        public TurnToParameterAngle(double minLimitVerticalAngle, double maxLimitVerticalAngle, double minLimitVerticalAngleF2, double maxLimitVerticalAngleF2)
        {
            // The limits are fixed here, before any Angles value can be set, and are used by every
            // later Angles check.
            MaxLimitVerticalAngle = maxLimitVerticalAngle;
            MaxLimitVerticalAngleF2 = maxLimitVerticalAngleF2;
            MinLimitVerticalAngle = minLimitVerticalAngle;
            MinLimitVerticalAngleF2 = minLimitVerticalAngleF2;
        }

        /// <summary>
        /// Gets and sets the angles to turn the servo to
        /// </summary>
        /// <exception cref="ArgumentOutOfRangeException">If value is outside vertical angle limits</exception>
        public virtual SphericalAngles Angles
        {
            get { return angles; }
            set 
            {
                // An angle is accepted if it falls inside either the first pair of limits or the
                // F2 pair.
                if (!SphericalAngles.InsideVerticalAngleLimits(value.VerticalAngle, MinLimitVerticalAngle, MaxLimitVerticalAngle, MinLimitVerticalAngleF2, MaxLimitVerticalAngleF2))
                {
                    // The message lists both ranges, so a caller can see which limits applied.
                    throw new ArgumentOutOfRangeException("value", string.Format(
                        "Normalized vertical angle must be between {0} and {1} or {2} and {3}", 
                        MinLimitVerticalAngle, MaxLimitVerticalAngle, MinLimitVerticalAngleF2,MaxLimitVerticalAngleF2));
                }

                // Stored only after the check passes; a rejected value leaves the previous angles
                // in place.
                angles = value; 
            }
        }

        /// <summary>
        /// Gets the min limit of vertical angle
        /// </summary>
        public double MinLimitVerticalAngle
        {
            get { return minLimitVerticalAngle; }
            private set { minLimitVerticalAngle = value; }
        }

        /// <summary>
        /// Gets the max limit of vertical angle
        /// </summary>
        public double MaxLimitVerticalAngle
        {
            get { return maxLimitVerticalAngle; }
            private set { maxLimitVerticalAngle = value; }
        }

        /// <summary>
        /// Gets the min limit of vertical angle
        /// </summary>
        public double MinLimitVerticalAngleF2
        {
            get { return minLimitVerticalAngleF2; }
            private set { minLimitVerticalAngleF2 = value; }
        }

        /// <summary>
        /// Gets the max limit of vertical angle
        /// </summary>
        public double MaxLimitVerticalAngleF2
        {
            get { return maxLimitVerticalAngleF2; }
            private set { maxLimitVerticalAngleF2 = value; }
        }

        public TurnToParameterType Type
        {
            // Fixed, so the parameter type always reports ByAngle.
            get { return Brimeto.Brasatec.Interfaces.Servo.TurnToParameterType.ByAngle; }
        }
    }
}

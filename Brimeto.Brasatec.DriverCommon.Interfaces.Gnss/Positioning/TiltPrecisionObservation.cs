/*
 * Mutable holder for the precision of a pitch, roll and yaw reading, tagged TiltPrecision rather
 * than Tilt so a consumer can tell these precision values apart from the tilt angles themselves.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// The tilt precision observation for a gnss positioning system. 
    /// </summary>
    public class TiltPrecisionObservation : ITiltPrecisionObservation
    {
       #region Private Declarations
        /// <summary>
        /// Each precision starts at 0 and is set on its own through a public setter with no check,
        /// so an unset value and a reported zero precision look the same.
        /// </summary>
        private double _pitchPrecision;
        private double _rollPrecision;
        private double _yawPrecision;
        #endregion

        #region ITiltPrecisionObservation Members
        /// <summary>
        /// The pitch Percision
        /// </summary>
        public double PitchPrecision
        {
            get
            {
                return this._pitchPrecision;
            }

            set { this._pitchPrecision = value; }
        }
        /// <summary>
        /// The roll Percision
        /// </summary>
        public double RollPrecision
        {
            get
            {
                return this._rollPrecision;
            }

            set { this._rollPrecision = value; }
        }

        /// <summary>
        /// The yaw Percision
        /// </summary>
        public double YawPrecision
        {
            get
            {
                return this._yawPrecision;
            }

            set { this._yawPrecision = value; }
        }
        #endregion

        public ObservationType ObservationType
        {
            get
            {
                // Constant for the class, so every instance reports TiltPrecision regardless of
                // the values it holds.
                return ObservationType.TiltPrecision;
            }
        }
    }
}

/*
 * Mutable holder for one pitch, roll and yaw reading that tags itself as a Tilt observation, so
 * code holding a generic observation can tell its kind from ObservationType alone.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    /// <summary>
    /// The tilt observation for a gnss positioning system. 
    /// </summary>
    public class TiltObservation : ITiltObservation
    {
        #region Private Declarations
        /// <summary>
        /// Each angle starts at 0 and is set on its own through a public setter, with no range or
        /// unit check, so an unset angle reads the same as a real zero.
        /// </summary>
        private double _pitch;
        private double _roll;
        private double _yaw;
        #endregion

        #region ITiltObservation Members
        /// <summary>
        /// The pitch
        /// </summary>
        public double Pitch
        {
            get
            {
                return this._pitch;
            }

            set { this._pitch = value; }
        }
        /// <summary>
        /// The roll
        /// </summary>
        public double Roll
        {
            get
            {
                return this._roll;
            }

            set { this._roll = value; }
        }

        /// <summary>
        /// The yaw
        /// </summary>
        public double Yaw
        {
            get
            {
                return this._yaw;
            }

            set { this._yaw = value; }
        }

        public ObservationType ObservationType
        {
            get
            {
                // Constant for the class, never stored, so every instance reports Tilt whatever
                // its values.
                return ObservationType.Tilt;
            }
        }


        #endregion
    }
}

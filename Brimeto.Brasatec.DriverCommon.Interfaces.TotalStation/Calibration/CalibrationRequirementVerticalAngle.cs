using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Container for Vertical angle calibration requirements. 
    /// Valid calibration area is defined by minimum and maximum vertical angle values.
    /// </summary>
    public class CalibrationRequirementVerticalAngle : ICalibrationRequirementVerticalAngle
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CalibrationRequirementVerticalAngle"/> class.
        /// </summary>
        /// <param name="verticalAngleMin">The vertical angle min.</param>
        /// <param name="verticalAngleMax">The vertical angle max.</param>
        public CalibrationRequirementVerticalAngle(double verticalAngleMin, double verticalAngleMax)
        {
            // Both limits are stored unchecked and become read-only after construction. Nothing
            // here enforces that the minimum is at most the maximum. Type always returns
            // VerticalAngle, which separates this requirement from the slope-distance one that
            // shares the same interface family.
            VerticalAngleMin = verticalAngleMin;
            VerticalAngleMax = verticalAngleMax;
        }

        /// <summary>
        /// Gets calibration requirement type. Must match the CalibrationRequirementType used for configuration.
        /// </summary>
        /// <value>
        /// The type.
        /// </value>
        public CalibrationRequirementType Type => CalibrationRequirementTypeTotalstation.VerticalAngle;

        /// <summary>
        /// Gets vertical angle min (default).
        /// </summary>
        /// <value>
        /// The vertical angle min.
        /// </value>
        public double VerticalAngleMin { get; private set; }

        /// <summary>
        /// Gets vertical angle max (default).
        /// </summary>
        /// <value>
        /// The vertical angle max.
        /// </value>
        public double VerticalAngleMax { get; private set; }
    }
}

using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Type always returns SlopeDistance, so consumers can tell this requirement apart from the
    /// vertical-angle one through the shared calibration requirement type.
    /// </summary>
    public class CalibrationRequirementSlopeDistance : ICalibrationRequirementSlopeDistance
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CalibrationRequirementSlopeDistance"/> class.
        /// </summary>
        /// <param name="slopeDistanceMin">The slope distance min.</param>
        /// <param name="slopeDistanceMax">The slope distance max.</param>
        public CalibrationRequirementSlopeDistance(double slopeDistanceMin, double slopeDistanceMax)
        {
            // Minimum and maximum are stored as given. Nothing here enforces that the minimum is
            // at most the maximum or that either is positive.
            SlopeDistanceMax = slopeDistanceMax;
            SlopeDistanceMin = slopeDistanceMin;
        }

        /// <summary>
        /// Gets calibration requirement type. Must match the CalibrationRequirementType used for configuration.
        /// </summary>
        /// <value>
        /// The type.
        /// </value>
        public CalibrationRequirementType Type => CalibrationRequirementTypeTotalstation.SlopeDistance;

        /// <summary>
        /// Gets slope distance min, meters.
        /// </summary>
        /// <value>
        /// The slope distance min.
        /// </value>
        public double SlopeDistanceMin { get; private set; }

        /// <summary>
        /// Gets  slope distance max, meters.
        /// </summary>
        /// <value>
        /// The slope distance max.
        /// </value>
        public double SlopeDistanceMax { get; private set; }
    }
}

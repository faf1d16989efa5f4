using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Container collecting GHPL collimation errors. 
    /// Collimation is deviation of real measurement direction from the "expected" direction derived from the angle measurement - such as instrument's telescope pointing direction/reticle, vs the direction of emitted laser beam.
    /// </summary>
    public class CalibrationResultGreenHighPowerLaserCollimationError : CollimationErrorBase, ICalibrationResultGreenHighPowerLaserCollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CalibrationResultGreenHighPowerLaserCollimationError"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        public CalibrationResultGreenHighPowerLaserCollimationError(double horizontalAngle, double verticalAngle) : base(horizontalAngle, verticalAngle)
        {
        }

        /// <summary>
        /// Gets Ghpl collimation error type.
        /// </summary>
        /// <value>
        /// The type of the correction.
        /// </value>
        public CalibrationResultType CalibrationResultType => CalibrationResultTypeTotalStation.GreenHighPowerLaserCollimationError;
    }
}

using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Reuses the base class's horizontal and vertical angle storage and adds only a fixed result
    /// type of CollimationError. That type separates it from the GHPL result class built on the
    /// same base.
    /// </summary>
    public class CalibrationResultCollimationError : CollimationErrorBase, ICalibrationResultCollimationError
    {
        /// <summary>
        /// Initializes a new instance of the <see cref="CalibrationResultCollimationError"/> class.
        /// </summary>
        /// <param name="horizontalAngle">The horizontal angle.</param>
        /// <param name="verticalAngle">The vertical angle.</param>
        public CalibrationResultCollimationError(double horizontalAngle, double verticalAngle) : base(horizontalAngle, verticalAngle)
        {
        }

        /// <summary>
        /// Gets collimation error type.
        /// </summary>
        /// <value>
        /// The type of the correction.
        /// </value>
        public CalibrationResultType CalibrationResultType => CalibrationResultTypeTotalStation.CollimationError;
    }
}

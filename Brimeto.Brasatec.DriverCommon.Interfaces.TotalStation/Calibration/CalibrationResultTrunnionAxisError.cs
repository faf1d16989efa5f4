using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;
using Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.InstrumentErrors;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Calibration result holding the trunnion axis error.
    /// </summary>
    public class CalibrationResultTrunnionAxisError : TrunnionAxisError, ICalibrationResultTrunnionAxisError
    {
        /// <summary>
        /// Constructor for CalibrationResultTrunnionAxisError.
        /// </summary>
        /// <param name="angle">The angle.</param>
        public CalibrationResultTrunnionAxisError(double angle) : base(angle)
        {

        }

        /// <summary>
        /// Gets the type of calibration result as defined by CalibrationResultTypeTotalStation.
        /// </summary>
        public CalibrationResultType CalibrationResultType
        {
            // The type is fixed by the class rather than stored, so every instance reports the
            // same result type regardless of the angle it was built with.
            get
            {
                // The value comes from the total station result types, so consumers can switch on
                // it to tell this result apart from other calibration results.
                return CalibrationResultTypeTotalStation.TrunnionAxisError;
            }
        }
    }
}

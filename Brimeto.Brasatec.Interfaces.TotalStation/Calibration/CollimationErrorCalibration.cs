/*
 * Describes collimation error calibration as a manual measuring loop followed by a result step; a
 * subclass supplies both, and Type reports CalibrationTypeTotalStation.CollimationError.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class CollimationErrorCalibration : CalibrationContainer
    {
        private ICalibrationStepManual step1MeasureLoop;
        private ICalibrationStepResult step2Results;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.CollimationError; }
        }

        public ICalibrationStepManual Step1MeasureLoop
        {
            get { return step1MeasureLoop; }
            protected set { step1MeasureLoop = value; }
        }

        public ICalibrationStepResult Step2Results
        {
            get { return step2Results; }
            protected set { step2Results = value; }
        }
    }
}

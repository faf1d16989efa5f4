/*
 * Describes compensator calibration as a single automatic step with no result step; a subclass
 * sets it and Type reports CalibrationTypeTotalStation.Compensator.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class CompensatorCalibration : CalibrationContainer
    {
        private ICalibrationStepAutomatic step1Calibrate;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.Compensator; }
        }

        public ICalibrationStepAutomatic Step1Calibrate
        {
            get { return step1Calibrate; }
            protected set { step1Calibrate = value; }
        }
    }
}

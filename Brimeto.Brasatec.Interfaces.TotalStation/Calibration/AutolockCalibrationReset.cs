/*
 * Describes resetting the autolock calibration as one automatic step with no result step; a
 * subclass sets it and Type reports CalibrationTypeTotalStation.AutolockReset.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class AutolockCalibrationReset : CalibrationContainer
    {
        private ICalibrationStepAutomatic step1ResetCalibration;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.AutolockReset; }
        }

        public ICalibrationStepAutomatic Step1ResetCalibration
        {
            get { return step1ResetCalibration; }
            protected set { step1ResetCalibration = value; }
        }
    }
}

/*
 * Describes the automatic form of autolock calibration in three steps: aim at the target, one
 * automatic calibration step, and a result step. Only subclasses can set the steps, and Type
 * reports CalibrationTypeTotalStation.AutolockAutomatic.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class AutolockCalibrationAutomatic : CalibrationContainer
    {
        private ICalibrationStep step1AimToTarget;
        private ICalibrationStepAutomatic step2AutolockCalibration;
        private ICalibrationStepResult step3Results;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.AutolockAutomatic; }
        }

        public ICalibrationStep Step1AimToTarget
        {
            get { return step1AimToTarget; }
            protected set { step1AimToTarget = value; }
        }

        /// <summary>
        /// Takes the place of the two face measurements and the face change in AutolockCalibration
        /// with a single automatic step.
        /// </summary>
        public ICalibrationStepAutomatic Step2AutolockCalibration
        {
            get { return step2AutolockCalibration; }
            protected set { step2AutolockCalibration = value; }
        }

        public ICalibrationStepResult Step3Results
        {
            get { return step3Results; }
            protected set { step3Results = value; }
        }
    }
}

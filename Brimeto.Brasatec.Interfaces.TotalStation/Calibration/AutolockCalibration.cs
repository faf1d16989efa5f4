/*
 * Describes an autolock calibration in six steps: aim at the target, measure on face 1, change
 * face, aim again, measure on face 2, and a result step. Subclasses fill the steps through
 * protected setters, and Type ties this container to CalibrationTypeTotalStation.Autolock.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class AutolockCalibration : CalibrationContainer
    {
        private ICalibrationStep step1AimToTarget;
        private ICalibrationStepAutomatic step2MeasureOnFace1;
        private ICalibrationStepAutomatic step3ChangeFace;
        private ICalibrationStep step4AimToTarget;
        private ICalibrationStepAutomatic step5MeasureOnFace2;
        private ICalibrationStepResult step6Results;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.Autolock; }
        }

        /// <summary>
        /// Both aiming steps use the plain ICalibrationStep type rather than a manual or automatic
        /// one, so any ICalibrationStep implementation can be assigned there.
        /// </summary>
        public ICalibrationStep Step1AimToTarget
        {
            get { return step1AimToTarget; }
            protected set { step1AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step2MeasureOnFace1
        {
            get { return step2MeasureOnFace1; }
            protected set { step2MeasureOnFace1 = value; }
        }

        public ICalibrationStepAutomatic Step3ChangeFace
        {
            get { return step3ChangeFace; }
            protected set { step3ChangeFace = value; }
        }

        public ICalibrationStep Step4AimToTarget
        {
            get { return step4AimToTarget; }
            protected set { step4AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step5MeasureOnFace2
        {
            get { return step5MeasureOnFace2; }
            protected set { step5MeasureOnFace2 = value; }
        }

        /// <summary>
        /// The only step of ICalibrationStepResult type; until a subclass sets it, it reads as null
        /// like every other step.
        /// </summary>
        public ICalibrationStepResult Step6Results
        {
            get { return step6Results; }
            protected set { step6Results = value; }
        }
    }
}

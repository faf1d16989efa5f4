/*
 * Describes green high-power laser calibration as eleven ordered steps: automatic tilt calibration
 * and initiation, then three rounds of manual aiming each followed by an automatic measurement,
 * with automatic face changes between rounds, and finally a result step. The red laser is measured
 * on face 1 first, then the green laser on face 2 and again on face 1. Subclasses set every step
 * through protected setters; the class holds them and reports
 * CalibrationTypeTotalStation.GreenHighPowerLaser.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class GreenHighPowerLaserCalibration : CalibrationContainer
    {
        /// <summary>
        /// With two-digit numbers the step names keep their order when sorted as text, for example
        /// Step02 before Step10.
        /// </summary>
        private ICalibrationStepAutomatic step01CalibrateTilt;
        private ICalibrationStepAutomatic step02Initiate;
        private ICalibrationStepManual step03AimToTarget;
        private ICalibrationStepAutomatic step04MeasureRedLaserOnFace1;
        private ICalibrationStepAutomatic step05ChangeToFace2;
        /// <summary>
        /// Each manual aiming step comes right after initiation or a face change, so the telescope
        /// is re-aimed before every automatic measurement.
        /// </summary>
        private ICalibrationStepManual step06AimToTarget;
        private ICalibrationStepAutomatic step07MeasureGreenLaserOnFace2;
        private ICalibrationStepAutomatic step08ChangeToFace1;
        private ICalibrationStepManual step09AimToTarget;
        private ICalibrationStepAutomatic step10MeasureGreenLaserOnFace1;
        private ICalibrationStepResult step11Results;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.GreenHighPowerLaser; }
        }

        public ICalibrationStepAutomatic Step01CalibrateTilt
        {
            get { return step01CalibrateTilt; }
            protected set { step01CalibrateTilt = value; }
        }

        public ICalibrationStepAutomatic Step02Initiate
        {
            get { return step02Initiate; }
            protected set { step02Initiate = value; }
        }

        public ICalibrationStepManual Step03AimToTarget
        {
            get { return step03AimToTarget; }
            protected set { step03AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step04MeasureRedLaserOnFace1
        {
            get { return step04MeasureRedLaserOnFace1; }
            protected set { step04MeasureRedLaserOnFace1 = value; }
        }

        public ICalibrationStepAutomatic Step05ChangeToFace2
        {
            get { return step05ChangeToFace2; }
            protected set { step05ChangeToFace2 = value; }
        }

        public ICalibrationStepManual Step06AimToTarget
        {
            get { return step06AimToTarget; }
            protected set { step06AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step07MeasureGreenLaserOnFace2
        {
            get { return step07MeasureGreenLaserOnFace2; }
            protected set { step07MeasureGreenLaserOnFace2 = value; }
        }

        public ICalibrationStepAutomatic Step08ChangeToFace1
        {
            get { return step08ChangeToFace1; }
            protected set { step08ChangeToFace1 = value; }
        }

        public ICalibrationStepManual Step09AimToTarget
        {
            get { return step09AimToTarget; }
            protected set { step09AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step10MeasureGreenLaserOnFace1
        {
            get { return step10MeasureGreenLaserOnFace1; }
            protected set { step10MeasureGreenLaserOnFace1 = value; }
        }

        public ICalibrationStepResult Step11Results
        {
            get { return step11Results; }
            protected set { step11Results = value; }
        }
    }
}

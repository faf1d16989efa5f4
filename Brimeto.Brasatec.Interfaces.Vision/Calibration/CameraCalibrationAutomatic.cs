using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Vision.Calibration
{
    /// <summary>
    /// Camera calibration: aim to the target, measure, show the results and apply them.
    /// </summary>
    public abstract class CameraCalibrationAutomatic : CalibrationContainer
    {
        private ICalibrationStep step1AimToTarget;
        private ICalibrationStepAutomatic step2Measure;
        private ICalibrationStepResult step3Result;
        private ICalibrationStepAutomatic step4ApplyResults;

        public override CalibrationType Type
        {
            get { return CalibrationTypeVision.CameraAutomatic; }
        }

        public ICalibrationStep Step1AimToTarget
        {
            get { return step1AimToTarget; }
            protected set { step1AimToTarget = value; }
        }

        public ICalibrationStepAutomatic Step2Measure
        {
            get { return step2Measure; }
            protected set { step2Measure = value; }
        }

        public ICalibrationStepResult Step3Result
        {
            get { return step3Result; }
            protected set { step3Result = value; }
        }

        public ICalibrationStepAutomatic Step4ApplyResults
        {
            get { return step4ApplyResults; }
            protected set { step4ApplyResults = value; }
        }
    }
}

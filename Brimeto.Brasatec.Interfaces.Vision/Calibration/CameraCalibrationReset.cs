using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Vision.Calibration
{
    /// <summary>
    /// Resets the camera calibration to its factory values.
    /// </summary>
    public abstract class CameraCalibrationReset : CalibrationContainer
    {
        private ICalibrationStepAutomatic step1ResetCalibration;

        public override CalibrationType Type
        {
            get { return CalibrationTypeVision.CameraReset; }
        }

        public ICalibrationStepAutomatic Step1ResetCalibration
        {
            get { return step1ResetCalibration; }
            protected set { step1ResetCalibration = value; }
        }
    }
}

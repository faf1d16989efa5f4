namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Calibrates the tilt sensor in one automatic step.
    /// </summary>
    public abstract class TiltSensorCalibration : CalibrationContainer
    {
        private ICalibrationStepAutomatic step1Calibrate;

        public override CalibrationType Type
        {
            get { return CalibrationType.TiltSensorCalibration; }
        }

        public ICalibrationStepAutomatic Step1Calibrate
        {
            get { return step1Calibrate; }
            protected set { step1Calibrate = value; }
        }
    }
}

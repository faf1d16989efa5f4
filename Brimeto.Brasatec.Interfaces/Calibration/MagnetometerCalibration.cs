namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Calibrates the magnetometer while the user rotates the receiver in all directions.
    /// </summary>
    public abstract class MagnetometerCalibration : CalibrationContainer
    {
        private ICalibrationStepManual step1Rotate3D;

        public override CalibrationType Type
        {
            get { return CalibrationType.MagnetometerCalibration; }
        }

        public ICalibrationStepManual Step1Rotate3D
        {
            get { return step1Rotate3D; }
            protected set { step1Rotate3D = value; }
        }
    }
}

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Aligns the magnetometer while the user rotates the receiver.
    /// </summary>
    public abstract class MagnetometerAlignment : CalibrationContainer
    {
        private ICalibrationStepManual step1Rotate;

        public override CalibrationType Type
        {
            get { return CalibrationType.MagnetometerAlignment; }
        }

        public ICalibrationStepManual Step1Rotate
        {
            get { return step1Rotate; }
            protected set { step1Rotate = value; }
        }
    }
}

/*
 * Describes automatic field calibration as one automatic step, set only by a subclass, with Type
 * reporting CalibrationTypeTotalStation.FieldCalibrationAutomatic; there is no separate result
 * step.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public abstract class FieldCalibrationAutomatic : CalibrationContainer
    {
        private ICalibrationStepAutomatic step1FieldCalibration;

        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.FieldCalibrationAutomatic; }
        }

        public ICalibrationStepAutomatic Step1FieldCalibration
        {
            get { return step1FieldCalibration; }
            protected set { step1FieldCalibration = value; }
        }
    }
}

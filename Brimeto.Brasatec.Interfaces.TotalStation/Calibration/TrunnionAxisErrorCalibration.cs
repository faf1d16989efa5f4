using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    /// <summary>
    /// Determines the trunnion axis error of the instrument.
    /// </summary>
    public abstract class TrunnionAxisErrorCalibration : CalibrationContainer
    {
        public override CalibrationType Type
        {
            get { return CalibrationTypeTotalStation.TrunnionAxisError; }
        }
    }
}

using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public interface ICalibrationResultAutoFocusOffset : Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult
    {
        double OffsetFace1 { get; }

        double OffsetFace2 { get; }
    }
}

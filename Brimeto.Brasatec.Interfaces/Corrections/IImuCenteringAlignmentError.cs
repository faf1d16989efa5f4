using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Corrections
{
    public interface IImuCenteringAlignmentError : Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult
    {
        double Pitch { get; }

        double Roll { get; }

        double Yaw { get; }
    }
}

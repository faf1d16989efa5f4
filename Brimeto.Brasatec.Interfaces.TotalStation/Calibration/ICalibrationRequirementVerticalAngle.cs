using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public interface ICalibrationRequirementVerticalAngle : Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement
    {
        CalibrationRequirementType Type { get; }

        double VerticalAngleMax { get; }

        double VerticalAngleMin { get; }
    }
}

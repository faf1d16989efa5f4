using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public interface ICalibrationRequirementSlopeDistance : Brimeto.Brasatec.Interfaces.Calibration.ICalibrationRequirement
    {
        double SlopeDistanceMax { get; }

        double SlopeDistanceMin { get; }

        CalibrationRequirementType Type { get; }
    }
}

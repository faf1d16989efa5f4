using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public interface ICalibrationResultCollimationError : ICollimationError, Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult
    {
    }
}

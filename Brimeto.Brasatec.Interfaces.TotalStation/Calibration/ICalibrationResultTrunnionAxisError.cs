using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.TotalStation.Corrections;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Calibration
{
    public interface ICalibrationResultTrunnionAxisError : ITrunnionAxisError, Brimeto.Brasatec.Interfaces.Calibration.ICalibrationResult
    {
    }
}

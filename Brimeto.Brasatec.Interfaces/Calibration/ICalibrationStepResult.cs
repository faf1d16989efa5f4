using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    public interface ICalibrationStepResult : ICalibrationStep
    {
        ICalibrationResult GetCalibrationResult(CalibrationResultType type);

        TCalibrationResult GetCalibrationResult<TCalibrationResult>(CalibrationResultType<TCalibrationResult> type) where TCalibrationResult : class, ICalibrationResult;

        bool HasCalibrationResult(CalibrationResultType type);
    }
}

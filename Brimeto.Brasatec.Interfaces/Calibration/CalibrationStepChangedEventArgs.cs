using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// A calibration procedure moved to another step.
    /// </summary>
    public class CalibrationStepChangedEventArgs : EventArgs
    {
        public CalibrationStepChangedEventArgs(ICalibrationStep step)
        {
            Step = step;
        }

        public ICalibrationStep Step { get; private set; }
    }
}

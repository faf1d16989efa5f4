using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// A calibration step changed its state or progress (0 to 100).
    /// </summary>
    public class CalibrationStateChangedEventArgs : EventArgs
    {
        public CalibrationStateChangedEventArgs(CalibrationState state, int progress)
        {
            State = state;
            Progress = progress;
        }

        public CalibrationState State { get; private set; }

        public int Progress { get; private set; }
    }
}

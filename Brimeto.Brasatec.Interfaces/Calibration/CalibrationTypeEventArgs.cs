using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// The active calibration changed.
    /// </summary>
    public class CalibrationTypeEventArgs : EventArgs
    {
        public CalibrationTypeEventArgs(CalibrationType calibrationType)
        {
            CalibrationType = calibrationType;
        }

        public CalibrationType CalibrationType { get; private set; }
    }
}

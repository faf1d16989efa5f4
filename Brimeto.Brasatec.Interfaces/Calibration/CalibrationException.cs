using System;

namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// The calibration failed.
    /// </summary>
    public class CalibrationException : BrasatecException
    {
        public CalibrationException() : base("The calibration failed.") { }

        public CalibrationException(string message) : base(message) { }

        public CalibrationException(string message, Exception innerException) : base(message, innerException) { }
    }
}

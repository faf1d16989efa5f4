using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    /// <summary>
    /// Implementation of the calibration ignore warning calibration parameter
    /// </summary>
    public class CalibrationParameterIgnoreWarning : ICalibrationParameterIgnoreWarning
    {
        /// <summary>
        /// Unlike the IMU error values, this flag can be changed after construction through Ignore.
        /// </summary>
        private bool _ignore;
        /// <summary>
        /// Constructor
        /// </summary>
        public CalibrationParameterIgnoreWarning(bool ignore)
        {
            _ignore = ignore;
        }

        /// <summary>
        /// Returns the type of the calibration parameter
        /// </summary>
        public CalibrationParameterType Type
        {
            get { return CalibrationParameterType.IgnoreWarning; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether a warning should be forced to be ignored
        /// </summary>
        public virtual bool Ignore
        {
            get { return _ignore; }
            // Assignment has no checks and takes effect immediately for anyone who reads Ignore
            // afterwards.
            set { _ignore = value; }
        }
    }
}

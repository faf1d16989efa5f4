/*
 * Holds a validity-period calibration parameter: a number of hours set at construction and
 * changeable later, with the parameter type fixed to ValidityPeriod.
 */
using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Calibration
{
    public class CalibrationParameterValidityPeriod : ICalibrationParameterValidityPeriod
    {
        private int _hours;

        public CalibrationParameterValidityPeriod(int defaultHours)
        {
            Hours = defaultHours;
        }

        public CalibrationParameterType Type
        {
            get { return CalibrationParameterType.ValidityPeriod; }
        }

        /// <summary>
        /// No range check is made, so zero or negative hours are stored as given.
        /// </summary>
        public int Hours
        {
            get { return _hours; }
            set { _hours = value; }
        }
    }
}

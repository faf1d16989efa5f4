/*
 * Immutable snapshot of a post-processing assessment: horizontal and vertical figures, used
 * satellite count, elapsed logging duration, and code and carrier values, all fixed at
 * construction and exposed through get-only properties, tagged with the post-processing-assessment
 * logging info kind.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogPostProcessingAssessment : ILogPostProcessingAssessment
    {
        /// <summary>
        /// Readonly backing fields: once the constructor assigns them, no member can change them,
        /// so every reader sees the same values for the life of the instance.
        /// </summary>
        private readonly double _currentHorizontal;

        private readonly double _currentVertical;

        private readonly int _numberOfUsedSatellites;

        private readonly double _currentLoggingDuration;
        
        private readonly double _code;

        private readonly double _carrier;


        /// <summary>
        /// Parameters map one-to-one, in order, to the fields; nothing is validated, so negative or
        /// NaN values pass through unchanged.
        /// </summary>
        public LogPostProcessingAssessment(double currentHorizontal, double currentVertical, int numberOfUsedSatellites, double currentLoggingDuration, double code, double carrier)
        {
            _currentHorizontal = currentHorizontal;
            _currentVertical = currentVertical;
            _numberOfUsedSatellites = numberOfUsedSatellites;
            _currentLoggingDuration = currentLoggingDuration;
            _code = code;
            _carrier = carrier;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.PostProcessingAssessment; }
        }

        public double CurrentHorizontal
        {
            get { return _currentHorizontal; }
        }

        public double CurrentVertical
        {
            get { return _currentVertical; }
        }

        public int NumberOfUsedSatellites
        {
            get { return _numberOfUsedSatellites; }
        }

        public double CurrentLoggingDuration
        {
            get { return _currentLoggingDuration; }
        }

        public double Code
        {
            get { return _code; }
        }

        public double Carrier
        {
            get { return _carrier; }
        }
    }
}

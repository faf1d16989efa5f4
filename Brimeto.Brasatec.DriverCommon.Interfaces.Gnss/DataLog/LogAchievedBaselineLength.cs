/*
 * Holds one achieved baseline length, fixed at construction because the setter is private, and
 * reports the achieved-baseline-length logging info kind as its constant type tag.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogAchievedBaselineLength : ILogAchievedBaselineLength
    {
        public LogAchievedBaselineLength(double baselineLength)
        {
            BaselineLength = baselineLength;
        }

        public double BaselineLength
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.AchievedBaselineLength; }
        }
    }
}

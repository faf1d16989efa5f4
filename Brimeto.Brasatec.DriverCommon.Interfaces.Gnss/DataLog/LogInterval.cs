/*
 * Holds one epoch interval value, fixed after construction, and always reports the epoch-interval
 * logging info kind; no unit or range is enforced here.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogInterval : ILogInterval
    {
        public LogInterval(double interval)
        {
            Interval = interval;
        }

        public double Interval
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.EpochInterval; }
        }
    }
}

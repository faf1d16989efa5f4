/*
 * Holds an unsigned logging time fixed at construction and reports the logging-time logging info
 * kind; no unit is fixed by this code.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogTime : ILogTime
    {
        public LogTime(uint time)
        {
            Time = time;
        }

        public uint Time
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LoggingTime; }
        }
    }
}

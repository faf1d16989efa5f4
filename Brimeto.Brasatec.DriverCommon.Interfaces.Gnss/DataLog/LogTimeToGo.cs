/*
 * Holds a single time remaining value for logging, which cannot change after construction, and
 * always reports the LogTimeToGo info type.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogTimeToGo : ILogTimeToGo
    {
        private int _time;

        public LogTimeToGo(int time)
        {
            Time = time;
        }

        public int Time
        {
            get { return _time; }
            private set { _time = value; }
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LogTimeToGo; }
        }
    }
}

/*
 * Holds one log activity state, set once by the constructor, and reports the log-state logging
 * info kind as its constant tag.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogState : ILogState
    {
        public LogState(LogActivityState logActivityState)
        {
            LogActivityState = logActivityState;
        }

        public LogActivityState LogActivityState
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LogState; }
        }
    }
}

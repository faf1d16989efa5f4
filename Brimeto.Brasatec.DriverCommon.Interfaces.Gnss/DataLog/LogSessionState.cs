/*
 * Holds one session state value, set once by the constructor, and reports the session-state
 * logging info kind so it can be told apart from other log infos.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogSessionState : ILogSessionState
    {
        public LogSessionState(SessionState sessionState)
        {
            SessionState = sessionState;
        }

        public SessionState SessionState
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.SessionState; }
        }
    }
}

/*
 * Holds a session name tagged with the session-name logging info kind; the constructor is its only
 * setter, and the name is stored without any check.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogSessionName : ILogSessionName
    {
        public LogSessionName(string name)
        {
            Name = name;
        }

        public virtual string Name
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.SessionName; }
        }
    }
}

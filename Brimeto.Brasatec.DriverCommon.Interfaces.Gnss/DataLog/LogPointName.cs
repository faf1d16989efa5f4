/*
 * Holds a point name tagged with the point-name logging info kind; only the constructor sets it,
 * though subclasses may override the virtual getter.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogPointName : ILogPointName
    {
        public LogPointName(string name)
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
            get { return LoggingInfoType.PointName; }
        }
    }
}

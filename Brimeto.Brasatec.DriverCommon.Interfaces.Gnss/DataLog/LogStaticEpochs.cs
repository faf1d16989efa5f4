/*
 * Holds an unsigned epoch count fixed at construction, so it is never negative, and reports the
 * static-epochs logging info kind.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogStaticEpochs : ILogStaticEpochs
    {
        public LogStaticEpochs(uint epochs)
        {
            Epochs = epochs;
        }

        public uint Epochs
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.StaticEpochs; }
        }
    }
}

/*
 * Wraps a receiver file description as a logging info item tagged with the log-file-info kind; the
 * wrapped object cannot be replaced after construction.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;
using Brimeto.Brasatec.Interfaces.Gnss.ReceiverFiles;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogFileInfo : ILogFileInfo
    {
        /// <summary>
        /// Keeps the reference exactly as passed, null included, since there is no check.
        /// </summary>
        public LogFileInfo(IReceiverFileInfo receiverFileInfo)
        {
            ReceiverFileInfo = receiverFileInfo;
        }

        public IReceiverFileInfo ReceiverFileInfo
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LogFileInfo; }
        }
    }
}

using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Path and name are kept apart; both are null until set.
    /// </summary>
    public class LogFileParameter : ILogFileParameter
    {
        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            // Always reports LogFile, whether or not path and name are filled in.
            get { return LogParameterType.LogFile; }
        }

        /// <summary>
        /// Resolution of Dataset name
        /// </summary>
        public virtual string FilePath
        {
            get;

            set;
        }

        /// <summary>
        /// Dataset name.
        /// </summary>
        public virtual string FileName
        {
            get;

            set;
        }
    }
}

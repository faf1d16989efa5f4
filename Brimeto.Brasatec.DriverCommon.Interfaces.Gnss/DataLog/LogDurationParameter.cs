using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Contains log duration parameters which are required
    /// for  dataset configuration.
    /// </summary>
    public class LogDurationParameter : ILogDurationParameter
    {
        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            // Always reports LogDuration regardless of the value of Duration.
            get { return LogParameterType.LogDuration; }
        }

        /// <summary>
        /// Dataset Log Duration
        /// </summary>
        public virtual uint Duration
        {
            get;
           
            // Unsigned, so a negative duration cannot be held; the default is zero until set.
            set;
        }
    }
}

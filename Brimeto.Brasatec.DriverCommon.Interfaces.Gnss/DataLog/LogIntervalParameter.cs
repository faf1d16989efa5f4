/*
 * Settable epoch interval paired with the log-interval parameter kind; the interval is 0 until
 * assigned, and because it is virtual a subclass may override how it is stored.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogIntervalParameter : ILogIntervalParameter
    {
        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogInterval; }
        }

        /// <summary>
        /// Epoch interval
        /// </summary>
        public virtual double Interval
        {
            get;
            
            set;
        }
    }
}

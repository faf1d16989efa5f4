/*
 * Settable point code paired with the point-code parameter kind; Code stays null until assigned
 * and is stored as given, with no length or content check.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogPointCodeParameter : ILogPointCodeParameter
    {
        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogPointCode; }
        }

        /// <summary>
        /// Point Code
        /// </summary>
        public virtual string Code
        {
            get;
            
            set;
        }
    }
}

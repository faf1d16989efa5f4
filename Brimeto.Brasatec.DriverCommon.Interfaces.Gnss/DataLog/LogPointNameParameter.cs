/*
 * Settable name paired with the point-name parameter kind; Name is null until assigned and is
 * stored unchanged, with no emptiness or length check.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogPointNameParameter : ILogPointNameParameter
    {

        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogPointName; }
        }

        /// <summary>
        /// Dataset name.
        /// </summary>
        public virtual string Name
        {
            get;

            set;
        }
    }
}

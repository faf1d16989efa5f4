/*
 * Mutable settings object carrying three unsigned times keyed by satellite count, tagged with the
 * fast-static-time parameter kind; each time stays 0 until it is set.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogFastStaticTimeParameter : ILogFastStaticTimeParameter
    {
        /// <summary>
        /// Constant tag that is not virtual, so subclasses can override the three times but not the
        /// reported parameter kind.
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogFastStaticTime; }
        }


        /// <summary>
        /// Time for 4 SV
        /// </summary>
        public virtual uint Time4SV
        {
            get;
           
            set;
        }

        /// <summary>
        /// Time for 5 SV
        /// </summary>
        public virtual uint Time5SV
        {
            get;
           
            set;
        }

        /// <summary>
        /// Time for 6 SV;
        /// </summary>
        public virtual uint Time6SV
        {
            get;
           
            set;
        }
    }
}

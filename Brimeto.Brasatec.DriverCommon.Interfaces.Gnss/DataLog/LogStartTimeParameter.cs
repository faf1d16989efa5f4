/*
 * Settable start time paired with the log-start-time parameter kind; it is default(DateTime) until
 * assigned, and the setter does not convert the value or its Kind.
 */
using System;

using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogStartTimeParameter : ILogStartTimeParameter
    {

        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogStartTime; }
        }

        /// <summary>
        /// Get or sets LogStartTime in UTC
        /// </summary>
        public virtual DateTime StartTime
        {
            get;
            
            set;
        }
    }
}

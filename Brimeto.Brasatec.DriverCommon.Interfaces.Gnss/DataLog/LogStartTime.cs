/*
 * Holds a log start time fixed at construction and tagged with the log-start-time logging info
 * kind; the DateTime is stored as given, its Kind unchanged.
 */
using System;

using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogStartTime : ILogStartTime
    {
        public LogStartTime(DateTime startTime)
        {
            StartTime = startTime;
        }

        public DateTime StartTime
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.LogStartTime; }
        }
    }
}

/*
 * Holds one elevation mask value, stored as given with no range check and unchangeable after
 * construction, and always reports the elevation-mask logging info kind.
 */
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    public class LogElevationMask : ILogElevationMask
    {
        public LogElevationMask(double elevationMask)
        {
            ElevationMask = elevationMask;
        }

        public double ElevationMask
        {
            get;
            private set;
        }

        public LoggingInfoType LoggingInfoType
        {
            get { return LoggingInfoType.ElevationMask; }
        }
    }
}

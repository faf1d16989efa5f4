using Brimeto.Brasatec.Interfaces.Gnss.Antenna;
using Brimeto.Brasatec.Interfaces.Gnss.DataLog;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.DataLog
{
    /// <summary>
    /// Contains the antenna height configuration which is required
    /// for dataset configuration.
    /// </summary>
    public class LogAntennaHeightParameter : ILogAntennaHeightParameter
    {
        /// <summary>
        /// Parameter type property
        /// </summary>
        public LogParameterType LogParameterType
        {
            get { return LogParameterType.LogAntennaHeight; }
        }

        /// <summary>
        /// Antenna height and its measurement method; null until set.
        /// </summary>
        public virtual AntennaHeightConfiguration HeightConfiguration
        {
            get;

            set;
        }
    }
}

using System;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServiceInfo
{
    /// <summary>
    /// Generic implementation of a laser high power runtime service info.
    /// </summary>
    public class LaserHighPowerRuntimeInfo : ILaserHighPowerRuntimeInfo
    {
        private TimeSpan value;

        /// <summary>
        /// Constructor with the given value for the laser high power runtime.
        /// </summary>
        public LaserHighPowerRuntimeInfo(TimeSpan value)
        {
            // The runtime is stored as given; zero or negative spans are not rejected.
            Value = value;
        }

        /// <summary>
        /// Returns a specifc enum value indicating the service info type.
        /// </summary>
        public ServiceInfoType ServiceInfoType
        {
            get
            {
                // The reported type is constant and tells consumers of the general service info
                // interface which concrete info this is.
                return ServiceInfoTypeTotalStation.LaserHighPowerRuntime;
            }
        }

        /// <summary>
        /// Gets the laser high power runtime value.
        /// </summary>
        public TimeSpan Value
        {
            get
            {
                return this.value;
            }

            private set
            {
                this.value = value;
            }
        }
    }
}

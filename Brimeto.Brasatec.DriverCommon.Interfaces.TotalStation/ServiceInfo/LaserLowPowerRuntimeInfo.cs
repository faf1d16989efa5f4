using System;
using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServiceInfo
{
    /// <summary>
    /// Generic implementation of a laser low power runtime service info.
    /// </summary>
    public class LaserLowPowerRuntimeInfo : ILaserLowPowerRuntimeInfo
    {
        private TimeSpan value;

        /// <summary>
        /// Constructor with the given value for the laser low power runtime.
        /// </summary>
        public LaserLowPowerRuntimeInfo(TimeSpan value)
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
                // The reported type is constant and lets callers tell this apart from the high
                // power runtime, which has the same shape.
                return ServiceInfoTypeTotalStation.LaserLowPowerRuntime;
            }
        }

        /// <summary>
        /// Gets the laser low power runtime value.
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

using Brimeto.Brasatec.Interfaces.ServiceInfo;
using Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.ServiceInfo
{
    /// <summary>
    /// Generic imeplementation of a laser needs service info.
    /// </summary>
    public class LaserNeedsServiceInfo : ILaserNeedsServiceInfo
    {
        private bool value;

        /// <summary>
        /// Constructor with the given value for the laser needs service.
        /// </summary>
        public LaserNeedsServiceInfo(bool value)
        {
            // The flag is fixed at construction because the setter is private.
            Value = value;
        }

        /// <summary>
        /// Returns a specifc enum value indicating the service info type.
        /// </summary>
        public ServiceInfoType ServiceInfoType
        {
            get
            {
                // The reported type is constant so consumers can identify this info without
                // casting.
                return ServiceInfoTypeTotalStation.LaserNeedsService;
            }
        }

        /// <summary>
        /// Gets the laser needs service.
        /// </summary>
        public bool Value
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

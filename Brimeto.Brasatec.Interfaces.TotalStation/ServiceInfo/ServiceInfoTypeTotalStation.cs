using Brimeto.Brasatec.Interfaces.ServiceInfo;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo
{
    /// <summary>Service information types of total stations</summary>
    public class ServiceInfoTypeTotalStation : ServiceInfoType
    {
        /// <summary>Gets if the laser needs service.</summary>
        public static readonly ServiceInfoType<ILaserNeedsServiceInfo> LaserNeedsService = new ServiceInfoType<ILaserNeedsServiceInfo>("LaserNeedsService");

        /// <summary>Get the runtime of the low laser pointer mode.</summary>
        public static readonly ServiceInfoType<ILaserLowPowerRuntimeInfo> LaserLowPowerRuntime = new ServiceInfoType<ILaserLowPowerRuntimeInfo>("LaserLowPowerRuntime");

        /// <summary>Get the runtime of the high laser pointer mode.</summary>
        public static readonly ServiceInfoType<ILaserHighPowerRuntimeInfo> LaserHighPowerRuntime = new ServiceInfoType<ILaserHighPowerRuntimeInfo>("LaserHighPowerRuntime");
        /// <summary>
        /// Private, so no further service info types can be made outside this class.
        /// </summary>
        private ServiceInfoTypeTotalStation(System.String name) : base(name)
        {
        }
    }
}

using Brimeto.Brasatec.Interfaces.ServiceInfo;
using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo
{
    public interface ILaserLowPowerRuntimeInfo : Brimeto.Brasatec.Interfaces.ServiceInfo.IServiceInfo
    {
        TimeSpan Value { get; }
    }
}

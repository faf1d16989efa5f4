using Brimeto.Brasatec.Interfaces.ServiceInfo;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServiceInfo
{
    public interface ILaserNeedsServiceInfo : Brimeto.Brasatec.Interfaces.ServiceInfo.IServiceInfo
    {
        bool Value { get; }
    }
}

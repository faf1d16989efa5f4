using Brimeto.Brasatec;

namespace Brimeto.Brasatec.Interfaces.ServiceInfo
{
    public interface IServiceRequiredInfo : IServiceInfo
    {
        bool Value { get; set; }
    }
}

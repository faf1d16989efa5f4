using Brimeto.Brasatec;
using System;

namespace Brimeto.Brasatec.Interfaces.ServiceInfo
{
    public interface IRuntimeLeftInfo : IServiceInfo
    {
        TimeSpan Value { get; set; }
    }
}

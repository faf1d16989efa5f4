using Brimeto.Brasatec;
using System;

namespace Brimeto.Brasatec.Interfaces.ServiceInfo
{
    public interface IRuntimeInfo : IServiceInfo
    {
        TimeSpan Value { get; set; }
    }
}

using Brimeto.Brasatec;
using System;

namespace Brimeto.Brasatec.Interfaces.ServiceInfo
{
    public interface INextServiceDateInfo : IServiceInfo
    {
        DateTime Value { get; set; }
    }
}

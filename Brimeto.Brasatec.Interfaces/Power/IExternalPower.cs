using System;

namespace Brimeto.Brasatec.Interfaces.Power
{
    public interface IExternalPower : IPowerSource
    {
        string Name { get; set; }

        PowerSourceType PowerSourceType { get; }

        ExternalPowerState State { get; set; }
    }
}

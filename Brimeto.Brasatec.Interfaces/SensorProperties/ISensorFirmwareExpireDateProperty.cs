using Brimeto.Brasatec;
using System;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    public interface ISensorFirmwareExpireDateProperty : ISensorProperty
    {
        DateTime Value { get; set; }
    }
}

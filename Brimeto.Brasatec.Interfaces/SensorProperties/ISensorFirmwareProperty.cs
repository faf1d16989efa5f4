using Brimeto.Brasatec;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    public interface ISensorFirmwareProperty : ISensorProperty
    {
        string Value { get; set; }
    }
}

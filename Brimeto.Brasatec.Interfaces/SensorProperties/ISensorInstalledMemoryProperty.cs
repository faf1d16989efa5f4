using Brimeto.Brasatec;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    public interface ISensorInstalledMemoryProperty : ISensorProperty
    {
        long Value { get; set; }
    }
}

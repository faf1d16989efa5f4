using Brimeto.Brasatec;

namespace Brimeto.Brasatec.Interfaces.SensorProperties
{
    public interface IFirmwareUpdateRecommendedProperty : ISensorProperty
    {
        bool Value { get; set; }
    }
}

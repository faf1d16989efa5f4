using Brimeto.Brasatec;
using Brimeto.Brasatec.Interfaces.TotalStation;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IBrasatecSearchAndMeasure : IBrasatecInterface, IBrasatecMeasurement
    {
    }
}

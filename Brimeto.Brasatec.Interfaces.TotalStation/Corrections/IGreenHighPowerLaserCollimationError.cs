namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface IGreenHighPowerLaserCollimationError : ICollimationError
    {
    }
}

namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface IOpticalCollimationError : ICollimationError
    {
    }
}

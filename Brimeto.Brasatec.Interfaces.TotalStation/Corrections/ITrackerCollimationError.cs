namespace Brimeto.Brasatec.Interfaces.TotalStation.Corrections
{
    public interface ITrackerCollimationError : ICollimationError
    {
    }
}

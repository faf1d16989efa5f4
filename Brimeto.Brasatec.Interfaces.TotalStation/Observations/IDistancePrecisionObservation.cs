namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IDistancePrecisionObservation : IObservation
    {
        double SlopeDistancePrecision { get; }
    }
}

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IAngleObservation : IObservation
    {
        Brimeto.Brasatec.SphericalAngles Angles { get; }
    }
}

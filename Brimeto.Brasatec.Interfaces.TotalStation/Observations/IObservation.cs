namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IObservation
    {
    }
}

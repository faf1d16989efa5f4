using Brimeto.Brasatec.Interfaces.Tilt;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface ITiltObservation : IObservation
    {
        double Sighting { get; }

        TiltState State { get; }

        double Trunnion { get; }
    }
}

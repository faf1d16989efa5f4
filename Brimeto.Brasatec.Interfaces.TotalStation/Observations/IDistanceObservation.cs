using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IDistanceObservation : IObservation
    {
        Double SlopeDistance { get; }
    }
}

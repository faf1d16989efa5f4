using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IDirectionalPrecisionObservation : IObservation
    {
        Double DirectionalPrecision { get; }
    }
}

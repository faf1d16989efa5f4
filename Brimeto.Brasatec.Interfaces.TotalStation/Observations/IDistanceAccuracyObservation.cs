using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IDistanceAccuracyObservation : IObservation
    {
        Double SlopeDistanceAccuracy { get; }
    }
}

using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface IAngleAccuracyObservation : IObservation
    {
        double HorizontalAngleAccuracy { get; }

        double VerticalAngleAccuracy { get; }
    }
}

using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Observations
{
    public interface ITimeObservation : IObservation
    {
        long TickCount { get; }

        DateTime TimeUtc { get; }
    }
}

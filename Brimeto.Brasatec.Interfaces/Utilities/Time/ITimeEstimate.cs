using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Time
{
    public interface ITimeEstimate
    {
        TimeSpan TimeElapsed { get; }

        TimeSpan TimeRemaining { get; }

        TimeSpan PredictedDuration { get; }
    }
}

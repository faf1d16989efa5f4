using System;

namespace Brimeto.Brasatec.Interfaces.Utilities.Time
{
    /// <summary>
    /// Time spent, time left and the predicted duration of a long task.
    /// </summary>
    public class TimeEstimate : ITimeEstimate
    {
        public TimeEstimate()
            : this(TimeSpan.Zero, TimeSpan.Zero, TimeSpan.Zero)
        {
        }

        /// <summary>
        /// A task not yet started: nothing elapsed, all of the predicted duration left.
        /// </summary>
        public TimeEstimate(TimeSpan predictedDuration)
            : this(TimeSpan.Zero, predictedDuration, predictedDuration)
        {
        }

        public TimeEstimate(TimeSpan timeElapsed, TimeSpan timeRemaining, TimeSpan predictedDuration)
        {
            TimeElapsed = timeElapsed;
            TimeRemaining = timeRemaining;
            PredictedDuration = predictedDuration;
        }

        public TimeSpan TimeElapsed { get; private set; }

        public TimeSpan TimeRemaining { get; private set; }

        public TimeSpan PredictedDuration { get; private set; }
    }
}

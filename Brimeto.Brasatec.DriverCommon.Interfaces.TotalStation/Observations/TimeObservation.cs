namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Observations
{
  using System;
  using Brimeto.Brasatec.Interfaces.TotalStation.Observations;

  /// <summary>
  /// <c>ITimeObservation</c> contains a time recorded from the controller.
  /// </summary>
  public class TimeObservation : ITimeObservation
  {
    /// <summary>
    /// Creates a new <see cref="TimeObservation"/> with the set of values.
    /// </summary>
    /// <param name="timeUtc">The UTC time for the readings.</param>
    /// <param name="tickCount">If available, the number of milliseconds that have elapsed since the controller starts.</param>
    public TimeObservation(DateTime timeUtc, long tickCount)
    {
      // Kind is not checked or converted; the caller must already pass a UTC value.
      TimeUtc = timeUtc;
      // Zero stands for "not available" and is stored unchanged, so a zero here cannot be told
      // apart from an actual reading of zero.
      TickCount = tickCount;
    }

    /// <summary>
    /// Gets the UTC time of this reading.
    /// </summary>
    public DateTime TimeUtc { get; private set; }

    /// <summary>
    /// If available, gets the number of milliseconds that have elapsed since the controller is started.
    /// If not available, this member will equal 0.
    /// </summary>
    public long TickCount { get; private set; }
  }
}

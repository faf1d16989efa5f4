/*
 * Wraps a single MotionState value as an observation typed MotionState, so a container can hold it
 * and replace it by that type.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class MotionStateObservation : IMotionStateObservation
  {
    public MotionStateObservation(MotionState state)
    {
      State = state;
    }

    public MotionState State { get; private set; }
    public ObservationType ObservationType
    {
        get { return ObservationType.MotionState; }
    }
  }
}

/*
 * Describes a motion-state positioning parameter. The constructor takes the supported states and
 * uses the first as the current State, and ListSupportedMotionStates yields the states back in the
 * order given.
 */
using System.Collections.Generic;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class PositioningParameterMotionState : IPositioningParameterMotionState
  {
    #region Implementation of IPositioningParameterMotionState

    /// <summary>
    /// At least one state is required, because an empty argument list makes states[0] throw
    /// IndexOutOfRangeException.
    /// </summary>
    public PositioningParameterMotionState(params MotionState[] states)
    {
      State = states[0];
      SupportedMotionStates = states;
    }

    public IEnumerable<MotionState> ListSupportedMotionStates()
    {
        foreach (var motionState in SupportedMotionStates)
            yield return motionState;
    }

    #endregion

    #region Implementation of IPositioningParameter

    private MotionState[] SupportedMotionStates { get; set; }

    public PositioningParameterType Type { get { return PositioningParameterType.MotionState; } }

    /// <summary>
    /// The setter does not check the new value against the supported states.
    /// </summary>
    public virtual MotionState State { get; set; }

    #endregion
  }
}

/*
 * Wraps a single integer epoch as an observation whose type is always Epoch, so containers can
 * find it by that type.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class EpochObservation : IEpochObservation
  {
    public EpochObservation(int epoch)
    {
      Epoch = epoch;
    }

    public ObservationType ObservationType
    {
      get { return ObservationType.Epoch; }
    }
    public int Epoch { get; private set; }
  }
}

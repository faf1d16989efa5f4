/*
 * Keeps the base coordinate handling unchanged and only overrides the observation type. Containers
 * therefore match this observation under GroundCoordinate rather than under the base class's type.
 */
using Brimeto.Brasatec.Interfaces.Gnss;
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
  public class GroundCoordinateObservation : CoordinateObservation, IGroundCoordinateObservation
  {
    public GroundCoordinateObservation(Coordinates coordinates) : base(coordinates)
    {
    }

      public override ObservationType ObservationType
      {
          get { return ObservationType.GroundCoordinate; }
      }
  }
}

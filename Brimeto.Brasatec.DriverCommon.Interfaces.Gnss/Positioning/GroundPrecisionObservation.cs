/*
 * Keeps the base class's handling of horizontal and vertical precision and only changes the
 * reported type to GroundPrecision. Containers match and replace observations by that type.
 */
using Brimeto.Brasatec.Interfaces.Gnss.Positioning;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Gnss.Positioning
{
    public class GroundPrecisionObservation : PrecisionObservation, IGroundPrecisionObservation
    {
        public GroundPrecisionObservation(double horizontalPrecision, double verticalPrecision) :
          base(horizontalPrecision, verticalPrecision)
        {
        }

        public override ObservationType ObservationType
        {
            get { return ObservationType.GroundPrecision; }
        }
    }
}

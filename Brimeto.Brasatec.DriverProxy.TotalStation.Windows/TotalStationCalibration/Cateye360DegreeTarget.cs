/*
 * Represents a cateye 360-degree target as a PrismWithSizeTarget, adding no members of its own
 * beyond the base class and ICateye360DegreeTarget.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    class Cateye360DegreeTarget : PrismWithSizeTarget, ICateye360DegreeTarget
    {
        protected internal Cateye360DegreeTarget(ITargetProxy proxyObject, TargetType targetType) :
            base(proxyObject, targetType) { }
    }
}

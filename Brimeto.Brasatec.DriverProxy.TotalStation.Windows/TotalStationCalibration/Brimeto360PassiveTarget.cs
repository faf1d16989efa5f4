/*
 * Wraps the passive 360 target type with no members of its own; all behaviour comes from
 * PrismAdvancedTarget, which receives the proxy and type unchanged.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;

namespace TotalStationCalibration
{
    internal class Brimeto360PassiveTarget : PrismAdvancedTarget, IBrimeto360PassiveTarget, IPrismAdvancedTarget
    {
        protected internal Brimeto360PassiveTarget(ITargetProxy proxyObject, TargetType targetType)
            : base(proxyObject, targetType)
        {
        }
    }
}

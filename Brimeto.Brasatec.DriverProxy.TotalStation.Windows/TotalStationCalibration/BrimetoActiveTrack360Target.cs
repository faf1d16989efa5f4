/*
 * Wrapper for the ActiveTrack 360 target type that adds no members; all behaviour comes from
 * PrismIdTarget.
 */
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    internal class BrimetoActiveTrack360Target : PrismIdTarget, IBrimetoActiveTrack360Target
    {
        protected internal BrimetoActiveTrack360Target(ITargetProxy proxyObject, TargetType targetType) : base(proxyObject, targetType)
        {
        }
    }
}

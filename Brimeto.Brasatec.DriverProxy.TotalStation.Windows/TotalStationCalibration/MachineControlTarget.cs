/*
 * Wrapper for the machine-control multi-track target type that adds no members; all behaviour
 * comes from PrismIdTarget.
 */
using Brimeto.Brasatec.DriverProxy.TotalStation.Wrapper;
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace TotalStationCalibration
{
    internal class MachineControlTarget : PrismIdTarget, IBrimetoMultiTrackMachineControlTarget
    {
        protected internal MachineControlTarget(ITargetProxy proxyObject, TargetType targetType)
            : base(proxyObject, targetType)
        {
        }
    }
}

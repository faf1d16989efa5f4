/*
 * A target with no settings of its own, which only fixes its type to ImitationMachine through the
 * base constructor.
 */
using Brimeto.Brasatec.Interfaces.TotalStation.Targets;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    internal class ImitationMachineTarget : DefaultTargetBase, IImitationTarget
    {
        public ImitationMachineTarget()
            : base(TargetType.ImitationMachine)
        {
        }
    }
}

using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismAdvancedTarget : IPrismTarget, ITarget
    {
        Interfaces.TotalStation.Targets.TargetState State { get; }

        Interfaces.TotalStation.Targets.WorkingMode WorkingMode { get; set; }

        bool IsSupported(Interfaces.TotalStation.Targets.WorkingMode workingMode);

        IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> ListSupportedWorkingModes();
    }
}

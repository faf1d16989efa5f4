using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrism360DegreeTarget : IPrismAdvancedTarget, IPrismTarget, IPrismWithSizeTarget, ITarget
    {
        Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode TargetLockMode { get; set; }

        IEnumerable<Interfaces.TotalStation.Targets.Prism360DegreeTargetLockMode> ListSupportedTargetLockModes();
    }
}

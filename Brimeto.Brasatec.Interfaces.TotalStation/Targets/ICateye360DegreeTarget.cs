using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface ICateye360DegreeTarget : IPrismAdvancedTarget, IPrismTarget, IPrismWithSizeTarget, ITarget
    {
    }
}

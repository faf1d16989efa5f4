using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrimetoMultiTrackPassiveTarget : IPrismAdvancedTarget, IPrismTarget, ITarget
    {
    }
}

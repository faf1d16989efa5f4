using Brimeto.Brasatec.Interfaces.TotalStation;
using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrimetoActiveTrack360Target : IPrismAdvancedTarget, IPrismIdTarget, IPrismTarget, ITarget
    {
    }
}

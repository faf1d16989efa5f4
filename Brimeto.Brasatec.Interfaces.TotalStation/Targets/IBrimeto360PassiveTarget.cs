using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrimeto360PassiveTarget : IPrismAdvancedTarget, IPrismTarget, ITarget
    {
    }
}

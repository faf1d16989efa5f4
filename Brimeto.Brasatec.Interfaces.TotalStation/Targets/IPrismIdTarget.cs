using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismIdTarget : IPrismAdvancedTarget, IPrismTarget, ITarget
    {
        int TargetId { get; set; }

        IEnumerable<int> ListSupportedTargetIds();
    }
}

using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrimeto360Target : IPrismAdvancedTarget, IPrismIdTarget, IPrismTarget, ITarget
    {
        Interfaces.TotalStation.Targets.Brimeto360CheckIdMode CheckIdMode { get; set; }

        IEnumerable<Interfaces.TotalStation.Targets.Brimeto360CheckIdMode> ListSupportedCheckIdModes();
    }
}

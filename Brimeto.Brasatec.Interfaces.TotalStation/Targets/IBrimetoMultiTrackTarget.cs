using System;
using System.Collections.Generic;
using System.Linq;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IBrimetoMultiTrackTarget : IPrismAdvancedTarget, IPrismIdTarget, IPrismTarget, ITarget
    {
        BrimetoMultiTrackCheckIdMode CheckIdMode { get; set; }

        IEnumerable<BrimetoMultiTrackCheckIdMode> ListSupportedCheckIdModes();
    }
}

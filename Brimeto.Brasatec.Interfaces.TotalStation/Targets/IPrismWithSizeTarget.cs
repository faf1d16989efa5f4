using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IPrismWithSizeTarget : IPrismAdvancedTarget, IPrismTarget, ITarget
    {
        double TargetSize { get; set; }
    }
}

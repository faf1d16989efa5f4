using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IInstrumentTarget : IPrismAdvancedTarget, IPrismTarget, ITarget
    {
    }
}

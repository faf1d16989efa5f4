using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface IReflectiveFoilStickerTarget : IPrismAdvancedTarget, IPrismTarget, IPrismWithSizeTarget, ITarget
    {
    }
}

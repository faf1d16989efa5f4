using System.Collections.Generic;

namespace Brimeto.Brasatec.Interfaces.TotalStation.Targets
{
    public interface ICateyeStickerTarget : IPrismAdvancedTarget, IPrismTarget, IPrismWithSizeTarget, ITarget
    {
    }
}

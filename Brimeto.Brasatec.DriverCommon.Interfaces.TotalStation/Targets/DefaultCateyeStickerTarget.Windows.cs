using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	/// <summary>
	/// A size-carrying target reported as TargetType.CateyeSticker; the size must not be below 0.0,
	/// as the base constructor checks.
	/// </summary>
	public class DefaultCateyeStickerTarget : DefaultPrismWithSizeTarget, Interfaces.TotalStation.Targets.ICateyeStickerTarget
	{
        public DefaultCateyeStickerTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize) : base(supportedWorkingModes, initialWorkingMode, targetSize, Interfaces.TotalStation.Targets.TargetType.CateyeSticker)
        {
        }
    }
}

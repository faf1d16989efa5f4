/*
 * Represents a reflective foil sticker target as a sized prism target with
 * TargetType.ReflectiveFoilSticker. Negative-size rejection and working-mode validation come from
 * DefaultPrismWithSizeTarget.
 */
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultReflectiveFoilStickerTarget : DefaultPrismWithSizeTarget, Interfaces.TotalStation.Targets.IReflectiveFoilStickerTarget
	{
        public DefaultReflectiveFoilStickerTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize) : base(supportedWorkingModes, initialWorkingMode, targetSize, Interfaces.TotalStation.Targets.TargetType.ReflectiveFoilSticker)
        {
        }
    }
}

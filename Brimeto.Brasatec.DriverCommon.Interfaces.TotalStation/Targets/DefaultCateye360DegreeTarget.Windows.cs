using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	/// <summary>
	/// A size-carrying target reported as TargetType.Cateye360DegreesTarget; the size and
	/// working-mode checks come from DefaultPrismWithSizeTarget.
	/// </summary>
	public class DefaultCateye360DegreeTarget : DefaultPrismWithSizeTarget, Interfaces.TotalStation.Targets.ICateye360DegreeTarget
	{
        public DefaultCateye360DegreeTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode, double targetSize) : base(supportedWorkingModes, initialWorkingMode, targetSize, Interfaces.TotalStation.Targets.TargetType.Cateye360DegreesTarget)
        {
        }
    }
}

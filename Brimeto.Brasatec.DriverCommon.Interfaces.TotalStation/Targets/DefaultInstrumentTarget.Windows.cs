/*
 * Defines an internal instrument target as a prism-advanced target with
 * TargetType.InstrumentTarget. Working-mode validation and state handling come from
 * DefaultPrismAdvancedTarget.
 */
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	internal class TempDefaultInstrumentTarget : DefaultPrismAdvancedTarget, Interfaces.TotalStation.Targets.IInstrumentTarget
	{
        public TempDefaultInstrumentTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode) : base(supportedWorkingModes, initialWorkingMode, Interfaces.TotalStation.Targets.TargetType.InstrumentTarget)
        {
        }
    }
}

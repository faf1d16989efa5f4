/*
 * Represents a Brimeto 360 passive target as a prism-advanced target with a fixed target type. It
 * adds no members of its own. Working-mode validation, the visible initial state and state changes
 * all come from DefaultPrismAdvancedTarget.
 */
using System.Collections.Generic;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    /// <summary>
    /// Implements IBrimeto360PassiveTarget only through what the base class already provides.
    /// </summary>
    public class DefaultBrimeto360PassiveTarget : DefaultPrismAdvancedTarget, Interfaces.TotalStation.Targets.IBrimeto360PassiveTarget
    {
        #region Constructors

        /// <summary>
        /// Adds no data; reports TargetType.Brimeto360PassiveTarget with working-mode checks from
        /// the base.
        /// </summary>
        public DefaultBrimeto360PassiveTarget(IEnumerable<Interfaces.TotalStation.Targets.WorkingMode> supportedWorkingModes, Interfaces.TotalStation.Targets.WorkingMode initialWorkingMode)
            : base(supportedWorkingModes, initialWorkingMode, Interfaces.TotalStation.Targets.TargetType.Brimeto360PassiveTarget)
        {
        }

        #endregion
    }
}

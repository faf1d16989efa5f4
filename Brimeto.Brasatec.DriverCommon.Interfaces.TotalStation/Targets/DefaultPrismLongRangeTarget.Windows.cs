/*
 * Represents a long-range prism target, a plain prism target with TargetType.PrismLongRangeTarget
 * and no extra members.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultPrismLongRangeTarget : DefaultPrismTarget, Interfaces.TotalStation.Targets.IPrismLongRangeTarget
    {
        #region Constructors

        public DefaultPrismLongRangeTarget()
            : base(Interfaces.TotalStation.Targets.TargetType.PrismLongRangeTarget)
        {
        }

        #endregion
    }
}

/*
 * Represents a long-range finelock prism target, a plain prism target with
 * TargetType.PrismFinelockLongRangeTarget and no extra members.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultPrismFinelockLongRangeTarget : DefaultPrismTarget, Interfaces.TotalStation.Targets.IPrismFinelockLongRangeTarget
    {
        #region Constructors

        public DefaultPrismFinelockLongRangeTarget()
            : base(Interfaces.TotalStation.Targets.TargetType.PrismFinelockLongRangeTarget)
        {
        }

        #endregion
    }
}

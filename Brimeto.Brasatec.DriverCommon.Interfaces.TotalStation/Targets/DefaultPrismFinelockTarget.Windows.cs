/*
 * Represents a finelock prism target, a plain prism target with TargetType.PrismFinelockTarget and
 * no extra members.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

	public class DefaultPrismFinelockTarget : DefaultPrismTarget, Interfaces.TotalStation.Targets.IPrismFinelockTarget
	{
        #region Constructors

        public DefaultPrismFinelockTarget()
            : base(Interfaces.TotalStation.Targets.TargetType.PrismFinelockTarget)
        {
        }

        #endregion
    }
}

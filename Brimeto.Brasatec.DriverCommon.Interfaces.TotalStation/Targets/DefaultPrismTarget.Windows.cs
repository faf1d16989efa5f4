/*
 * Represents a plain prism target with no members beyond its TargetType. It also serves as the
 * base for other prism target types.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultPrismTarget : DefaultTargetBase, Interfaces.TotalStation.Targets.IPrismTarget
    {
        #region Constructors

        public DefaultPrismTarget() : base(Interfaces.TotalStation.Targets.TargetType.PrismTarget)
        {
        }

        /// <summary>
        /// Lets derived prism targets supply their own TargetType.
        /// </summary>
        internal DefaultPrismTarget(Interfaces.TotalStation.Targets.TargetType type) : base(type)
        {
        }

        #endregion
    }
}

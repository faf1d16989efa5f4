/*
 * Represents a direct-reflex target of the high-power laser type that carries a laser offset. The
 * offset is given to the constructor and cannot change afterwards. Laser support defaults to true
 * through the internal base constructor.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultDirectReflexHighPowerLaserTarget : DefaultDirectReflexTarget, Interfaces.TotalStation.Targets.IDirectReflexHighPowerLaserTarget
    {
        #region Constructors

        /// <summary>
        /// The offset is stored as given, with no range check.
        /// </summary>
        public DefaultDirectReflexHighPowerLaserTarget(double laserOffset)
            : base(Interfaces.TotalStation.Targets.TargetType.DirectReflexHighPowerLaserTarget)
        {
            LaserOffset = laserOffset;
        }

        #endregion

        #region IDirectReflexHighPowerLaserTarget Members

        private double _laserOffset;

        public double LaserOffset
        {
            get
            {
                return _laserOffset;
            }
            // The private setter means only the constructor can assign the offset.
            private set
            {
                _laserOffset = value;
            }
        }

        #endregion
    }
}

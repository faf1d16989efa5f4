/*
 * Represents a green high-power laser target with a mode, a distance and a state. Mode and
 * distance are freely settable. State can change only through SetState. State starts at the enum's
 * default value, because the constructor does not set it.
 */
namespace Brimeto.Brasatec.DriverCommon.Interfaces.TotalStation.Targets
{
    using Interfaces = global::Brimeto.Brasatec.Interfaces;

    public class DefaultGreenHighPowerLaserTarget : DefaultTargetBase, Interfaces.TotalStation.Targets.IGreenHighPowerLaserTarget
    {
        #region Constructors

        public DefaultGreenHighPowerLaserTarget(Interfaces.TotalStation.Targets.GreenHighPowerLaserMode mode, double distance)
            : base(Interfaces.TotalStation.Targets.TargetType.GreenHighPowerLaserTarget)
        {
            LaserMode = mode;
            // The distance is stored without any range check, so negative values are accepted.
            Distance = distance;
        }

        #endregion

        #region IGreenHighPowerLaserTarget Members

        /// <summary>
        /// This is the only public way to change State, since its setter is private.
        /// </summary>
        public void SetState(Interfaces.TotalStation.Targets.GreenHighPowerLaserState state)
        {
            State = state;
        }

        #endregion

        #region IGreenHighPowerLaserTarget Members

        public Interfaces.TotalStation.Targets.GreenHighPowerLaserMode LaserMode { get; set; }

        public double Distance { get; set; }

        #endregion

        #region IGreenHighPowerLaserTarget Members

        /// <summary>
        /// Until SetState is called, this holds default(GreenHighPowerLaserState).
        /// </summary>
        public Interfaces.TotalStation.Targets.GreenHighPowerLaserState State { get; private set; }

        #endregion
    }
}

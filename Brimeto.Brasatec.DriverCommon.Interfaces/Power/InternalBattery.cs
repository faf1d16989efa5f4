using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Power
{
    /// <summary>
    /// Represents the internal battery of a sensor.
    /// </summary>
    public class InternalBattery : BatteryPowerSource, IInternalBattery
    {
        #region IPowerSource Members
        /// <summary>
        /// Gets the <see cref="PowerSourceType"/> of the power source.
        /// </summary>
        /// <value>The <see cref="PowerSourceType"/> of the power source.</value>
        /// <remarks>
        /// The <see cref="PowerSourceType"/> of this power source is fixed.
        /// </remarks>
        public override PowerSourceType PowerSourceType
        {
            // This overrides the base property, so Internal is returned also when the property is
            // read through BatteryPowerSource.
            get { return PowerSourceType.Internal; }
        }

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a power source instance.
        /// </summary>
        /// <param name="name">The name of the power source.</param>
        /// <param name="level">The level of the power source.</param>
        /// <param name="chargingState">The <see cref="BatteryChargingState"/> of the battery.</param>
        /// <param name="state">The <see cref="BatteryState"/> of the battery.</param>
        public InternalBattery(string name, int level, BatteryChargingState chargingState, BatteryState state)
            : base(name, level, chargingState, state)
        {

        }

        #endregion

    }
}

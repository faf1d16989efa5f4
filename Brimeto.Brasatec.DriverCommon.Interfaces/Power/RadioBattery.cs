using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Power
{
    /// <summary>
    /// Represents the battery of a radio.
    /// </summary>
    public class RadioBattery : BatteryPowerSource, IRadioBattery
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
            // This overrides the base property, so Radio is returned also when the property is read
            // through BatteryPowerSource.
            get { return PowerSourceType.Radio; }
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
        public RadioBattery(string name, int level, BatteryChargingState chargingState, BatteryState state)
            : base(name, level, chargingState, state)
        {

        }

        #endregion
    }
}

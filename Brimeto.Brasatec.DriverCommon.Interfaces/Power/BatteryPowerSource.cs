using System;
using Brimeto.Brasatec.Interfaces.Power;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Power
{
    /// <summary>
    /// Base class of all battery power sources.
    /// </summary>
    public abstract class BatteryPowerSource : IBattery
    {
        #region Fields

        private int _level;

        private string _name;

        private readonly PowerSourceType _powerSourceType;

        private BatteryState _state;

        private BatteryChargingState _chargingState;

        #endregion

        #region Constructor

        /// <summary>
        /// Initializes a battery power source.
        /// </summary>
        /// <param name="name">The name of the power source.</param>
        /// <param name="level">The level of the power source. Must be a value from 0 to 100.</param>
        /// <param name="chargingState">The <see cref="BatteryChargingState"/> of the battery.</param>
        /// <param name="state">The <see cref="BatteryState"/> of the battery.</param>
        /// <exception cref="ArgumentNullException">If name is null.</exception>
        /// <exception cref="ArgumentException">If name is empty.</exception>
        protected BatteryPowerSource(string name, int level, BatteryChargingState chargingState, BatteryState state)
        {
            // Null and empty names are rejected separately, so a caller can tell them apart by
            // exception type: ArgumentNullException for null, ArgumentException for "".
            if(null == name)
            {
                throw new ArgumentNullException("name");
            }
            if(name == string.Empty)
            {
                throw new ArgumentException("Name must not be empty", "name");
            }

            // The level is assigned through the property, so construction enforces the same 0 to
            // 100 range as later updates. An out-of-range level throws ArgumentOutOfRangeException
            // from the constructor.
            Name = name;
            Level = level;
            // State and charging state are stored as given, with no check against the level.
            State = state;
            ChargingState = chargingState;
        }

        #endregion

        #region IPowerSource Members

        /// <summary>
        /// Gets the name of the power source.
        /// </summary>
        /// <value>The name of the power source.</value>
        /// <remarks>
        /// The name of the power source can be fixed or variable.
        /// </remarks>
        public string Name
        {
            get { return _name; }
            private set { _name = value; }
        }

        /// <summary>
        /// Gets the <see cref="PowerSourceType"/> of the power source.
        /// </summary>
        /// <value>The <see cref="PowerSourceType"/> of the power source.</value>
        /// <remarks>
        /// The <see cref="PowerSourceType"/> of this power source is fixed.
        /// </remarks>
        public virtual PowerSourceType PowerSourceType
        {
            get { return _powerSourceType; }
        }

        #endregion

        #region IBattery Members

        /// <summary>
        /// Gets or sets the level of this battery.
        /// </summary>
        /// <value>The level of this battery.</value>
        public int Level
        {
            get { return _level; }
            set
            {
                // The range is inclusive at both ends: 0 and 100 are accepted, while 101 and -1
                // throw. On a throw the previous level is kept.
                if(value > 100)
                {
                    throw new ArgumentOutOfRangeException("value", "Value must not be bigger than 100.");
                }
                else if(value < 0)
                {
                    throw new ArgumentOutOfRangeException("value", "Value must not be smaller than 0.");
                }

                _level = value;
            }
        }

        #endregion

        #region IBattery Members

        /// <summary>
        /// Gets or sets the <see cref="BatteryState"/> of this battery.
        /// </summary>
        /// <value>The <see cref="BatteryState"/> of this battery.</value>
        /// <remarks>
        /// The <see cref="BatteryState"/> must be retrieved from the sensor. If the state cannot be evaluated a <see cref="BatteryState.Unknown"/> should be returned.
        /// This property must return the current state.
        /// </remarks>
        public BatteryState State
        {
            get { return _state; }
            // There is no validation here. Callers update the state as new readings arrive, and
            // any enum value is stored as given.
            set { _state = value; }
        }

        #endregion

        #region IBattery Members

        /// <summary>
        /// Gets or sets the <see cref="BatteryChargingState"/> of this battery.
        /// </summary>
        /// <value>The <see cref="BatteryChargingState"/> of this battery.</value>
        /// <remarks>
        /// The <see cref="BatteryChargingState"/> must be retrieved from the sensor. If the state cannot be evaluated a <see cref="BatteryChargingState.Unknown"/> should be returned.
        /// This property must return the current state.
        /// </remarks>
        public BatteryChargingState ChargingState
        {
            get { return _chargingState; }
            // Like State, this is stored unchecked and reflects only the last value assigned.
            set { _chargingState = value; }
        }

        protected virtual BatteryState GetStateInternal()
        {
            return BatteryState.Unknown;
        }
        #endregion
    }
}

using System;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Joystick
{
    /// <summary>
    /// A base class for presets as joystick turns.
    /// </summary>
    public class JoystickTurnPresetDirection : IJoystickTurnPresetDirection
    {
        #region Preset

        private DirectionPreset _preset;

        /// <summary>
        /// Gets or sets the preset of this instance.
        /// </summary>
        /// <value>The preset of this instance.</value>
        public virtual DirectionPreset Preset
        {
            get { return _preset; }
            set { _preset = value; }
        }
        #endregion

        #region Speed

        private double _speed;

        /// <summary>
        /// Gets or sets the speed of this instance.
        /// </summary>
        /// <value>The speed of this instance.</value>
        /// <exception cref="ArgumentOutOfRangeException">If the specified value is higher than <see cref="MaximumSpeed"/> or lower than 0.</exception>
        public virtual double Speed
        {
            get { return _speed; }
            set
            {
                // The allowed range is 0 to MaximumSpeed inclusive, because a preset turn speed
                // has no sign. A rejected value leaves the previous speed in place.
                if(value > MaximumSpeed)
                {
                    // The limit is shown with three decimals, so 1.5 appears as "1.500".
                    throw new ArgumentOutOfRangeException("Speed", string.Format("Speed must not be greater than maximum speed: {0:0.000} rad/s.", MaximumSpeed));
                }
                if(value < 0)
                {
                    throw new ArgumentOutOfRangeException("Speed", string.Format("Speed must be greater than minimum speed: {0:0.000} rad/s.", 0d));
                }

                // Until it is set, the speed is 0, which lies inside the range for any
                // MaximumSpeed of 0 or more.
                _speed = value;
            }
        }
        #endregion

        #region Type

        /// <summary>
        /// Gets the type of this instance.
        /// </summary>
        /// <value>The type of this instance.</value>
        public JoystickTurnType Type
        {
            get { return JoystickTurnType.PresetDirection; }
        }
        #endregion

        #region MaximumSpeed

        private double _maximumSpeed;
        /// <summary>
        /// Gets the maximum speed.
        /// </summary>
        /// <value>The maximum speed.</value>
        public double MaximumSpeed
        {
            get { return _maximumSpeed; }
            private set { _maximumSpeed = value; }
        }
        #endregion
        /// <summary>
        /// Creates a new instance of this class.
        /// </summary>
        /// <param name="maximumSpeed">The maximum speed.</param>
        public JoystickTurnPresetDirection(double maximumSpeed)
        {
            // The maximum is stored unchecked and cannot change later. Every Speed assignment is
            // compared against this value.
            MaximumSpeed = maximumSpeed;
        }
    }
}

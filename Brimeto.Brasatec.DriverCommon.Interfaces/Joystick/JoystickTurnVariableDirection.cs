using System;
using Brimeto.Brasatec.Interfaces.Joystick;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Joystick
{
    /// <summary>
    /// A base class for customized joystick turns.
    /// </summary>
    public class JoystickTurnVariableDirection : IJoystickTurnVariableDirection
    {
        #region VerticalSpeed

        private double _verticalSpeed;

        /// <summary>
        /// Gets or sets the vertical speed of this instance.
        /// </summary>
        /// <value>The vertical speed of this instance.</value>
        /// <exception cref="ArgumentOutOfRangeException">If the value is lower than -<see cref="MaximumSpeed"/> or higher than <see cref="MaximumSpeed"/>.</exception>
        public virtual double VerticalSpeed
        {
            get { return _verticalSpeed; }
            set
            {
                // The allowed range is symmetric, -MaximumSpeed to +MaximumSpeed inclusive, with
                // the sign giving the direction. For example, with a maximum of 0.5, the values
                // -0.5, 0 and 0.5 pass, while 0.6 and -0.6 throw.
                if (value > MaximumSpeed)
                {
                    throw new ArgumentOutOfRangeException("VerticalSpeed", string.Format("VerticalSpeed must not be greater than maximum speed: {0:0.000} Radiant/s.", MaximumSpeed));
                }
                if(value < -MaximumSpeed)
                {
                    throw new ArgumentOutOfRangeException("VerticalSpeed", string.Format("VerticalSpeed must be greater than minimum speed: {0:0.000} Radiant/s.", -MaximumSpeed));
                }

                // This is reached only after both bounds pass, so a rejected value keeps the
                // previous speed.
                _verticalSpeed = value;
            }
        }
        #endregion

        #region HorizontalSpeed

        private double _horizontalSpeed;

        /// <summary>
        /// Gets or sets the horizontal speed of this instance.
        /// </summary>
        /// <value>The horizontal speed of this instance.</value>
        /// <exception cref="ArgumentOutOfRangeException">If the value is lower than -<see cref="MaximumSpeed"/> or higher than <see cref="MaximumSpeed"/>.</exception>
        public virtual double HorizontalSpeed
        {
            get { return _horizontalSpeed; }
            set
            {
                // This uses the same symmetric inclusive range as VerticalSpeed, so each axis is
                // limited independently by one shared MaximumSpeed.
                if(value > MaximumSpeed)
                {
                    throw new ArgumentOutOfRangeException("HorizontalSpeed", string.Format("HorizontalSpeed must not be greater than maximum speed: {0:0.000} rad/s.", MaximumSpeed));
                }
                if(value < -MaximumSpeed)
                {
                    throw new ArgumentOutOfRangeException("HorizontalSpeed", string.Format("HorizontalSpeed must be greater than minimum speed: {0:0.000} rad/s.", -MaximumSpeed));
                }

                // Both speeds start at 0, which is within range for any non-negative maximum.
                _horizontalSpeed = value;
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
            get { return JoystickTurnType.VariableDirection; }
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
        public JoystickTurnVariableDirection(double maximumSpeed)
        {
            // The maximum is set once and is not validated. It bounds both axes in both
            // directions.
            MaximumSpeed = maximumSpeed;
        }
    }
}

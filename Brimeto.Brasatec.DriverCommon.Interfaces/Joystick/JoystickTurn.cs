using Brimeto.Brasatec.Interfaces.Joystick;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Joystick
{
    /// <summary>
    /// A base class for joystick turns.
    /// </summary>
    public class JoystickTurn : IJoystickTurn
    {
        #region Type

        private JoystickTurnType _type;

        /// <summary>
        /// Gets the type of this joystick turn.
        /// </summary>
        /// <value>The type of this joystick turn.</value>
        public JoystickTurnType Type
        {
            get { return _type; }
            // The type is fixed at construction and cannot be changed from outside.
            private set { _type = value; }
        }

        #endregion

        #region Constructor
        /// <summary>
        /// Creates a new joystick turn instance.
        /// </summary>
        /// <param name="type">The type of this turn.</param>
        public JoystickTurn(JoystickTurnType type)
        {
            // Any JoystickTurnType value is accepted without a check.
            Type = type;
        }
        #endregion

    }
}

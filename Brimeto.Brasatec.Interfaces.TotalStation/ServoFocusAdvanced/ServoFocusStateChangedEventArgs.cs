using System;

namespace Brimeto.Brasatec.Interfaces.TotalStation.ServoFocusAdvanced
{
    /// <summary>
    /// Provides data for the <see cref="IBrasatecServoFocusAdvanced.ServoFocusStateChanged"/> event.
    /// </summary>
    public class ServoFocusStateChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Readonly, so the state seen by every handler is the one the event was raised with.
        /// </summary>
        private readonly ServoFocusState m_servoFocusState;

        /// <summary>
        /// Create the object with the given focus state.
        /// </summary>
        /// <param name="servoFocusState">The current focus state.</param>
        public ServoFocusStateChangedEventArgs(ServoFocusState servoFocusState)
        {
            // The state is stored unchecked; any enum value, even an undefined one, is accepted.
            m_servoFocusState = servoFocusState;
        }

        /// <summary>Gets the current focus state on the instrument.</summary>
        public ServoFocusState ServoFocusState
        {
            get { return m_servoFocusState; }
        }
    }
}

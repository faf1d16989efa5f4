using System;

namespace Brimeto.Brasatec.Interfaces.Joystick
{
    /// <summary>
    /// The joystick turn started or stopped.
    /// </summary>
    public class TurningStateChangedEventArgs : EventArgs
    {
        public TurningStateChangedEventArgs(TurningState state)
        {
            State = state;
        }

        public TurningState State { get; private set; }
    }
}

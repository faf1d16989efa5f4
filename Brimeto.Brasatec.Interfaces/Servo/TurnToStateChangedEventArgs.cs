using System;

namespace Brimeto.Brasatec.Interfaces.Servo
{
    /// <summary>
    /// A turn started, ended or was stopped.
    /// </summary>
    public class TurnToStateChangedEventArgs : EventArgs
    {
        public TurnToStateChangedEventArgs(TurnToState state)
        {
            State = state;
        }

        public TurnToState State { get; private set; }
    }
}

using System;

namespace Brimeto.Brasatec.Interfaces.Tilt
{
    /// <summary>
    /// The tilt state changed.
    /// </summary>
    public class TiltStateChangedEventArgs : EventArgs
    {
        public TiltStateChangedEventArgs(TiltState state)
        {
            State = state;
        }

        public TiltState State { get; private set; }
    }
}

using System;

namespace Brimeto.Brasatec.Interfaces.Tilt
{
    /// <summary>
    /// A new tilt reading.
    /// </summary>
    public class TiltChangedEventArgs : EventArgs
    {
        public TiltChangedEventArgs(LevelTilt tilt)
        {
            Tilt = tilt;
        }

        public LevelTilt Tilt { get; private set; }
    }
}

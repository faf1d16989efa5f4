using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Focus 
{
    /// <summary>
    /// Event class providing information on changes to the focus mode.
    /// </summary>
    public class FocusModeChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="mode">The new focus mode.</param>
        public FocusModeChangedEventArgs(FocusMode mode)
        {
            // The mode is fixed at construction; an undefined enum value cast to FocusMode would
            // also be stored without complaint.
            Mode = mode;
        }

        /// <summary>
        /// New focus mode.
        /// </summary>
        public FocusMode Mode { get; private set; }
    }
}

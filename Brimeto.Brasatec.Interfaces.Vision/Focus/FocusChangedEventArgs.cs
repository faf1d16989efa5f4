using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Focus
{
    /// <summary>
    /// Event to say that focus distance is changed.
    /// </summary>
    public class FocusChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="focusDistance">New focus distance.</param>
        public FocusChangedEventArgs(double focusDistance)
        {
            // The distance is stored unchecked, so NaN, negative or infinite values reach handlers
            // unchanged; its unit is set by whoever raises the event.
            FocusDistance = focusDistance;
        }

        /// <summary>
        /// New focus distance.
        /// </summary>
        public double FocusDistance { get; private set; }
    }
}

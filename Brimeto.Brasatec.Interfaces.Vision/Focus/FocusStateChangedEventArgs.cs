using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Focus 
{
    /// <summary>
    /// Event class providing information on focus state change.
    /// </summary>
    public class FocusStateChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="state">The new focus state.</param>
        public FocusStateChangedEventArgs(FocusState state)
        {
            // The state is captured once and cannot change afterwards, so each handler sees the
            // same value.
            State = state;
        }

        /// <summary>
        /// New focus state.
        /// </summary>
        public FocusState State { get; private set; }
    }

}

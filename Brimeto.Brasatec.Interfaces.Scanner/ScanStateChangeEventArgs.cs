using System;

namespace Brimeto.Brasatec.Interfaces.Scanner
{
    /// <summary>
    /// Provides data for scan state change events.
    /// </summary>
    public class ScanStateChangeEventArgs : EventArgs
    {
        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.ScanStateChangeEventArgs class with the specified scan state.
        /// </summary>
        /// <param name="state">The current Brimeto.Brasatec.Interfaces.Scanner.ScanState of the instrument.</param>
        public ScanStateChangeEventArgs(ScanState state)
        {
            // The state is fixed at construction, so every handler for one event sees the same
            // ScanState even if the scanner moves on meanwhile.
            this.State = state;
        }

        /// <summary>
        /// Gets the current Brimeto.Brasatec.Interfaces.Scanner.ScanState of the instrument.
        /// </summary>
        public ScanState State { get; private set; }
    }
}

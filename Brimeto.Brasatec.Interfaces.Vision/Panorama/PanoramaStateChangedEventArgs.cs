using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Panorama 
{
    /// <summary>
    /// Event class providing information on changes to the panorama's state.
    /// </summary>
    public class PanoramaStateChangedEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="state">The new panorama state.</param>
        public PanoramaStateChangedEventArgs(PanoramaState state)
        {
            // The state is recorded at construction, and the private setter keeps it fixed for
            // every handler of the event.
            State = state;
        }

        /// <summary>
        /// New Panorama state.
        /// </summary>
        public PanoramaState State { get; private set; }
    }

}

using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Panorama 
{
    /// <summary>
    /// Event class providing information on changes to the status of the panorama.
    /// </summary>
    public class PanoramaStatusUpdateEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="estimate">New panorama estimate.</param>
        public PanoramaStatusUpdateEventArgs(IPanoramaEstimate estimate)
        {
            // The estimate is stored as passed without a null check; the private setter means
            // handlers all see the same reference.
            Estimate = estimate;
        }

        /// <summary>
        /// New Panorama estimate.
        /// </summary>
        public IPanoramaEstimate Estimate { get; private set; }
    }
}

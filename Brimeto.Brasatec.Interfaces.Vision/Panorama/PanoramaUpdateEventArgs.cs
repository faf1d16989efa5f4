using System;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.Interfaces.Vision.Panorama 
{
    /// <summary>
    /// Event class providing image information on the newly added pano capture.
    /// </summary>
    public class PanoramaUpdateEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="capture">The new panorama image added.</param>
        /// <param name="index">The index of the new image.</param>
        public PanoramaUpdateEventArgs(ICapture capture, int index)
        {
            // The index is not range-checked here, so negative or out-of-order values pass through
            // unchanged to handlers.
            ImageIndex = index;
            // The capture may be null, because it is stored as given.
            Capture = capture;
        }

        /// <summary>
        /// The index of the new panorama image.
        /// </summary>
        public int ImageIndex { get; private set; }

        /// <summary>
        /// The new panoramic image.
        /// </summary>
        public ICapture Capture { get; private set; }
    }
}

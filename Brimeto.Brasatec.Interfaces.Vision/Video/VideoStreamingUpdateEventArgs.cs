using System;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.Interfaces.Vision.Video 
{
    /// <summary>
    /// Event class providing information on changes to the video streaming.
    /// </summary>
    public class VideoStreamingUpdateEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="imageCapture">The new image capture.</param>
        public VideoStreamingUpdateEventArgs(IImagePropertyCapture imageCapture)
        {
            // The capture is stored as passed, with no null check, so handlers must allow for a
            // null Image.
            Image = imageCapture;
        }

        /// <summary>
        /// New ImageCapture.
        /// </summary>
        public IImagePropertyCapture Image { get; private set; }
    }
}

using System;

namespace Brimeto.Brasatec.Interfaces.Vision.Image 
{
    /// <summary>
    /// Event class providing information on changes to the image.
    /// </summary>
    public class ImageUpdateEventArgs : EventArgs
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="image">The new image capture.</param>
        public ImageUpdateEventArgs(IImageCapture image)
        {
            // The image is stored as given with no null check, and the private setter keeps it
            // from being replaced after the event is raised.
            Image = image;
        }

        /// <summary>
        /// New ImageCapture.
        /// </summary>
        public IImageCapture Image { get; private set; }
    }
}

/*
 * Wraps an integer digital zoom step as an imaging property tagged DigitalZoomStep, fixed at
 * construction.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyDigitalZoomStep : IImagePropertyDigitalZoomStep
    {
        private int mZoomStep;

        /// <summary>
        /// Any int, including zero or negatives, is stored without checking.
        /// </summary>
        public ImagePropertyDigitalZoomStep(int zoomStep)
        {
            ZoomStep = zoomStep;
        }

        #region IImagingProperty Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.DigitalZoomStep;

        #endregion

        public int ZoomStep
        {
            get { return mZoomStep; }
            private set { mZoomStep = value; }
        }
    }
}

/*
 * Wraps a camera pixel size as an imaging property tagged CameraSpecs, set once in the
 * constructor.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyCameraSpecs : IImagePropertyCameraSpecs
    {
        private double mPixelSize;

        #region Constructors

        public ImagePropertyCameraSpecs(double pixelSize)
        {
            PixelSize = pixelSize;
        }

        #endregion

        #region IImagePropertyCameraSpecs Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.CameraSpecs;

        /// <summary>
        /// Returns the value passed to the constructor unchanged; no unit conversion or range check
        /// is applied.
        /// </summary>
        public double PixelSize
        {
            get { return mPixelSize; }
            private set { mPixelSize = value; }
        }

        #endregion
    }
}

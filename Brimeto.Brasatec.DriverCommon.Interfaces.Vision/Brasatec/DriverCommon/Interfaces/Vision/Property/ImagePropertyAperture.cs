/*
 * Wraps an aperture focal number as an imaging property tagged Aperture, fixed at construction.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyAperture : IImagePropertyAperture
    {
        private double mFocalNumber;

        #region Constructors

        /// <summary>
        /// The double is stored as given; zero, negative, NaN or infinite values are not rejected
        /// here.
        /// </summary>
        public ImagePropertyAperture(double focalNumber)
        {
            FocalNumber = focalNumber;
        }

        #endregion

        #region IImagingProperty Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Aperture;

        #endregion

        #region IImagePropertyAperture Implementation

        public double FocalNumber
        {
            get { return mFocalNumber; }
            private set { mFocalNumber = value; }
        }

        #endregion
    }
}

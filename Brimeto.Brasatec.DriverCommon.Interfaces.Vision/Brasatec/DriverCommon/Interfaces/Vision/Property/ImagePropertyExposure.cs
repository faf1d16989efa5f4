/*
 * Wraps an IExposure instance as an imaging property tagged Exposure, set once in the constructor.
 */
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyExposure : IImagePropertyExposure
    {
        private IExposure mExposure;

        #region Constructors

        /// <summary>
        /// The argument is stored as passed, null included, with no validation.
        /// </summary>
        public ImagePropertyExposure(IExposure exposure)
        {
            Exposure = exposure;
        }

        #endregion

        #region IImagePropertyExposure Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Exposure;

        public IExposure Exposure
        {
            get { return mExposure; }
            private set { mExposure = value; }
        }

        #endregion
    }
}

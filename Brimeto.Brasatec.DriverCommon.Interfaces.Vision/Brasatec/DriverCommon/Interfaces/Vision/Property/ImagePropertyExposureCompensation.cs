/*
 * Wraps an exposure compensation value as an imaging property tagged ExposureCompensation, fixed
 * at construction.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class ImagePropertyExposureCompensation : IImagePropertyExposureCompensation
    {
        private double mExposureValue;

        #region Constructors

        /// <summary>
        /// eValue is stored unchanged in ExposureValue; any double, including zero or a negative
        /// value, is accepted.
        /// </summary>
        public ImagePropertyExposureCompensation(double eValue)
        {
            ExposureValue = eValue;
        }

        #endregion

        #region IImagePropertyExposureCompensation Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.ExposureCompensation;

        public double ExposureValue
        {
            get { return mExposureValue; }
            private set { mExposureValue = value; }
        }

        #endregion
    }
}

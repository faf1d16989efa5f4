/*
 * Carries a horizontal and a vertical calibration angle as an imaging property. The constructor
 * stores them through private setters, so nothing outside the class can change them afterwards.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertyCalibration : ICameraImagePropertyCalibration
    {
        private double mHorizontalAngle;
        private double mVerticalAngle;

        /// <summary>
        /// ha goes to HorizontalAngle and va to VerticalAngle, in that parameter order; both are
        /// stored as given, with no range check.
        /// </summary>
        public CameraImagePropertyCalibration(double ha, double va)
        {
            HorizontalAngle = ha;
            VerticalAngle = va;
        }

        #region ICameraImagePropertyCalibration Implementation

        public double HorizontalAngle
        {
            get { return mHorizontalAngle; }
            private set { mHorizontalAngle = value; }
        }

        public double VerticalAngle
        {
            get { return mVerticalAngle; }
            private set { mVerticalAngle = value; }
        }

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Calibration;

        #endregion
    }
}

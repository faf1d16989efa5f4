/*
 * Wraps a single calibration timestamp as an imaging property tagged CalibrationDate, set once in
 * the constructor.
 */
using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertyCalibrationDate : ICameraImagePropertyCalibrationDate
    {
        private DateTime mCalibrationDate;

        #region Constructors

        /// <summary>
        /// The DateTime is stored as given, including its Kind; no conversion to local or universal
        /// time happens here.
        /// </summary>
        public CameraImagePropertyCalibrationDate(DateTime calibrationDate)
        {
            CalibrationDate = calibrationDate;
        }

        #endregion

        #region ICameraImagePropertyCalibrationDate Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.CalibrationDate;

        public DateTime CalibrationDate
        {
            get { return mCalibrationDate; }
            private set { mCalibrationDate = value; }
        }

        #endregion
    }
}

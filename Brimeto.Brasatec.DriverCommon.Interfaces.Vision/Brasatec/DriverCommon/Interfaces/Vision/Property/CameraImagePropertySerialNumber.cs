/*
 * Wraps a serial number string as an imaging property tagged SerialNumber, set once in the
 * constructor.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertySerialNumber : ICameraImagePropertySerialNumber
    {
        private string mSerialNumber;

        #region Constructors

        /// <summary>
        /// No validation is done here; the text, null or empty included, is kept exactly as passed.
        /// </summary>
        public CameraImagePropertySerialNumber(string serialNumber)
        {
            SerialNumber =  serialNumber;
        }

        #endregion

        #region ICameraImagePropertySerialNumber Implementation

        public string SerialNumber
        {
            get { return mSerialNumber; }
            private set { mSerialNumber = value; }
        }

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.SerialNumber;

        #endregion
    }
}

/*
 * Wraps an integer camera identifier as an imaging property tagged CameraID, fixed at
 * construction.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertyCameraId : ICameraImagePropertyCameraId
    {
        private int mId;

        #region Constructors

        /// <summary>
        /// Any int is accepted, including zero and negatives; nothing here validates the id.
        /// </summary>
        public CameraImagePropertyCameraId(int id)
        {
            ID = id;
        }

        #endregion

        #region ICameraImagePropertyCameraId Implementation

        public int ID
        {
            get { return mId; }
            private set { mId = value; }
        }

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.CameraID;

        #endregion
    }
}

/*
 * Wraps an orientation given as free-form text in an imaging property tagged Orientation, set once
 * in the constructor.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertyOrientation : ICameraImagePropertyOrientation
    {
        private string mOrientation;

        #region Constructors

        /// <summary>
        /// The string is stored without parsing or checking, so null and empty values pass through
        /// unchanged to readers of Orientation.
        /// </summary>
        public CameraImagePropertyOrientation(string orientation)
        {
            Orientation = orientation;
        }

        #endregion

        #region ICameraImagePropertyOrientation Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Orientation;

        public string Orientation
        {
            get { return mOrientation; }
            private set { mOrientation = value; }
        }

        #endregion
    }
}

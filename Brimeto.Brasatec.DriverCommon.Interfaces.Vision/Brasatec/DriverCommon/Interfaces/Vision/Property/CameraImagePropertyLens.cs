/*
 * Carries a lens model and a lens identifier as an imaging property tagged Lens; both strings are
 * set once in the constructor.
 */
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    public class CameraImagePropertyLens : ICameraImagePropertyLens
    {
        private string mLensModel;
        private string mLensId;

        #region Constructors

        /// <summary>
        /// lensModel comes first in the signature even though lensId is assigned first; both
        /// strings, null or empty included, are stored unchanged.
        /// </summary>
        public CameraImagePropertyLens(string lensModel, string lensId)
        {
            LensId = lensId;
            LensModel = lensModel;
        }

        #endregion

        #region ICameraImagePropertyLens Implementation

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Lens;

        public string LensModel
        {
            get { return mLensModel; }
            private set { mLensModel = value; }
        }

        public string LensId
        {
            get { return mLensId; }
            private set { mLensId = value; }
        }

        #endregion
    }
}

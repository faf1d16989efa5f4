/*
 * Wraps a proxy to provide the camera orientation property: the overridden ImagingPropertyType is
 * always Orientation, and the Orientation string is fetched on every read from the orientation
 * view of the base class's ProxyObject.
 */
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Property;


namespace CameraFeatures
{
    class OrientationProperty : ImagingPropertyBase, ICameraImagePropertyOrientation, IImagingProperty
    {
        public OrientationProperty(IImagingPropertyProxy proxy)
            : base(proxy)
        {
        }

        public override ImagingPropertyType ImagingPropertyType
        {
            get
            {
                return ImagingPropertyType.Orientation;
            }
        }

        public string Orientation
        {
            get
            {
                return IImagingPropertyProxy.getCameraImagePropertyOrientation(this.ProxyObject).getOrientation();
            }
        }
    }
}

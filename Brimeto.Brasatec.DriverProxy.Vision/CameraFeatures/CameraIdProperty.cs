/*
 * Wraps a proxy to provide the camera ID imaging property: PropertyKind is always CameraID, and ID
 * is fetched on every read through the camera-id view of the base class's ProxyObject.
 */
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace CameraFeatures
{
    class CameraIdProperty : ImagingPropertyBase, ICameraImagePropertyCameraId
    {
        public CameraIdProperty(IImagingPropertyProxy proxy)
            : base(proxy)
        {
        }

        public ImagingPropertyType PropertyKind
        {
            get
            {
                return ImagingPropertyType.CameraID;
            }
        }

        public int ID
        {
            get
            {
                return IImagingPropertyProxy.getCameraImagePropertyCameraId(ProxyObject).getID();
            }
        }
    }
}

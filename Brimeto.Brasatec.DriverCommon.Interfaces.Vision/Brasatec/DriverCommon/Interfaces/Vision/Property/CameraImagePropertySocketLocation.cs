using Brimeto.Brasatec.Interfaces.Vision.Camera;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Immutable socket location of the camera that took the image.
    /// </summary>
    public class CameraImagePropertySocketLocation : ICameraImagePropertySocketLocation
    {
        public CameraImagePropertySocketLocation(CameraSocketLocation socketLocation)
        {
            SocketLocation = socketLocation;
        }

        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.SocketLocation;

        public CameraSocketLocation SocketLocation { get; private set; }
    }
}

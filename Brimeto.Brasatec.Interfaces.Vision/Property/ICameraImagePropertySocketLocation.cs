using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertySocketLocation : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        CameraSocketLocation SocketLocation { get; }
    }
}

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyCameraId : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        int ID { get; }
    }
}

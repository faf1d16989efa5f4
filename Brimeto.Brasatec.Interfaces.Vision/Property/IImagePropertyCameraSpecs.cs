namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyCameraSpecs : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double PixelSize { get; }
    }
}

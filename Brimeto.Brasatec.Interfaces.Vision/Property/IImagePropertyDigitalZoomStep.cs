namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyDigitalZoomStep : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        int ZoomStep { get; }
    }
}

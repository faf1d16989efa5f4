namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyOrientation : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        string Orientation { get; }
    }
}

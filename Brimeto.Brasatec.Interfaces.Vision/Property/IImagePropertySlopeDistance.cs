namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertySlopeDistance : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double SlopeDistance { get; }
    }
}

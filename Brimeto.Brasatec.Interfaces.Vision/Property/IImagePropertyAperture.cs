namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyAperture : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double FocalNumber { get; }
    }
}

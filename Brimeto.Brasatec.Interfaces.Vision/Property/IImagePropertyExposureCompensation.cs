namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyExposureCompensation : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double ExposureValue { get; }
    }
}

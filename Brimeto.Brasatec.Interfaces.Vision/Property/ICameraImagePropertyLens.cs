namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyLens : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        string LensId { get; }

        string LensModel { get; }
    }
}

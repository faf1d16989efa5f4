using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyExposure : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        IExposure Exposure { get; }
    }
}

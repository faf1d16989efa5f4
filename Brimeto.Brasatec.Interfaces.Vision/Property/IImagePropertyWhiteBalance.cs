using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface IImagePropertyWhiteBalance : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        WhiteBalanceType WhiteBalanceType { get; }
    }
}

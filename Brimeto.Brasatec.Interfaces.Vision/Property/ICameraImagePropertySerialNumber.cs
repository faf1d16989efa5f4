namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertySerialNumber : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        string SerialNumber { get; }
    }
}

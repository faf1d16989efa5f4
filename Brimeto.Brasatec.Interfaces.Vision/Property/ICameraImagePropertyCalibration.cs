namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyCalibration : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double HorizontalAngle { get; }

        double VerticalAngle { get; }
    }
}

namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public interface ICameraImagePropertyAutoFocusCalibration : Brimeto.Brasatec.Interfaces.Vision.Property.IImagingProperty
    {
        double OffsetFace1 { get; }

        double OffsetFace2 { get; }
    }
}

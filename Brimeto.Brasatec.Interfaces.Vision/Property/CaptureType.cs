namespace Brimeto.Brasatec.Interfaces.Vision.Property
{
    public enum CaptureType
    {
        Image = 0,
        Other = 1,
    }
}

namespace Brimeto.Brasatec.Interfaces.Vision.Image
{
    public enum ExposureType
    {
        Automatic = 0,
        Manual = 1,
    }
}

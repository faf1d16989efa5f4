namespace Brimeto.Brasatec.Interfaces.Vision.CaptureParameter
{
    public enum FrameRate
    {
        Fps01 = 0,
        Fps03 = 1,
        Fps05 = 2,
        Fps10 = 3,
        Fps15 = 4,
        Fps20 = 5,
        Fps25 = 6,
    }
}

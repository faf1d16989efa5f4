namespace Brimeto.Brasatec.Interfaces.Vision.Panorama
{
    public enum PanoramaResolution
    {
        Coarse = 0,
        Fine = 1,
        FullRes = 2,
        HalfRes = 3,
        HD = 4,
        High = 5,
        Low = 6,
        Medium = 7,
        None = 8,
        QuarterRes = 9,
        VGA = 10,
    }
}

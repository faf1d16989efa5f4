namespace Brimeto.Brasatec.Interfaces.Vision.Panorama
{
    public enum PanoramaExposureMode
    {
        Auto = 0,
        Compacted = 1,
        ExposureNormal = 2,
        Fixed = 3,
        OptimiseExposure = 4,
    }
}

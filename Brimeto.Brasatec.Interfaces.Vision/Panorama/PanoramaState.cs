namespace Brimeto.Brasatec.Interfaces.Vision.Panorama
{
    public enum PanoramaState
    {
        Idle = 0,
        InProgress = 1,
        PanoramaNotRunning = 2,
        PanoramaRunning = 3,
        Ready = 4,
        Running = 5,
    }
}

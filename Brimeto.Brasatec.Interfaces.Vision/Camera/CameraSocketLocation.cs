namespace Brimeto.Brasatec.Interfaces.Vision.Camera
{
    /// <summary>
    /// The side of the instrument on which a camera sits.
    /// </summary>
    public enum CameraSocketLocation
    {
        SideA = 0,
    }
}

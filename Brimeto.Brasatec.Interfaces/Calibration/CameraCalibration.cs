namespace Brimeto.Brasatec.Interfaces.Calibration
{
    /// <summary>
    /// Base of the camera calibration procedures.
    /// </summary>
    public abstract class CameraCalibration : CalibrationContainer
    {
    }
}

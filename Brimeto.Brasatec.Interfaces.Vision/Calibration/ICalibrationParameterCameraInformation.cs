using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace Brimeto.Brasatec.Interfaces.Vision.Calibration
{
    public interface ICalibrationParameterCameraInformation : Brimeto.Brasatec.Interfaces.Calibration.ICalibrationParameter
    {
        CameraInformation CameraInformation { get; set; }
    }
}

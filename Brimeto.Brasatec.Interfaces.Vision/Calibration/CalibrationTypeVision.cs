using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Vision.Calibration
{
    /// <summary>
    /// Objects specific to the camera calibration workflows.
    /// </summary>
    public class CalibrationTypeVision : CalibrationType
    {
        /// <summary> 
        /// Constructor
        /// </summary>
        /// <param name="name">The name of the CalibrationType</param>
        private CalibrationTypeVision(string name) : base(name)
        {
        }

        /// <summary>
        /// Camera calibration type
        /// </summary>
        public static readonly CalibrationType<CameraCalibration> Camera = 
            new CalibrationType<CameraCalibration>("Camera");

        /// <summary>
        /// Camera calibration automatic type
        /// </summary>
        public static readonly CalibrationType<CameraCalibrationAutomatic> CameraAutomatic = 
            new CalibrationType<CameraCalibrationAutomatic>("CameraAutomatic");

        /// <summary>
        /// Camera calibration reset type
        /// </summary>
        public static readonly CalibrationType<CameraCalibrationReset>
            CameraReset = new CalibrationType<CameraCalibrationReset>("CameraReset");
    }
}

using Brimeto.Brasatec.Interfaces.Calibration;

namespace Brimeto.Brasatec.Interfaces.Vision.Calibration
{
    /// <summary>
    /// Defines calibration parameters specifically for the Vision domain.
    /// </summary>
    public class CalibrationParameterTypeVision : CalibrationParameterType
    {
        /// <summary>
        /// Constructor
        /// </summary>
        /// <param name="name">The name of the calibration parameter.</param>
        public CalibrationParameterTypeVision(string name) : base(name)
        {
        }

        /// <summary>
        /// Static instance of the Camera Information calibraiton parameter.
        /// </summary>
        public static readonly CalibrationParameterTypeVision<ICalibrationParameterCameraInformation>
            CameraInformation =
                new CalibrationParameterTypeVision<ICalibrationParameterCameraInformation>("Camera Information");
    }


    /// <summary>
    /// Defines calibration paramters specific to the Vision domain.
    /// <typeparam name="TCalibrationParameter">A type implementing ICalibrationParameter.</typeparam> 
    /// </summary>
    public class CalibrationParameterTypeVision<TCalibrationParameter> : CalibrationParameterTypeVision
        where TCalibrationParameter : ICalibrationParameter
    {
        /// <summary>
        /// Constructor.
        /// </summary>
        /// <param name="name">The name of the CalibrationParameter.</param>
        public CalibrationParameterTypeVision(string name)
            : base(name)
        {
        }
    }
}

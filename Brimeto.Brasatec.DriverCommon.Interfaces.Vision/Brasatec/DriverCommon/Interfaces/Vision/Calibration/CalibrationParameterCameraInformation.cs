using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.Interfaces.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Calibration;
using Brimeto.Brasatec.Interfaces.Vision.Camera;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Calibration
{
    /// <summary>
    /// Names the camera a camera calibration works on, out of the cameras it supports.
    /// </summary>
    public class CalibrationParameterCameraInformation : ICalibrationParameterCameraInformation
    {
        private readonly List<CameraInformation> supportedCameras;
        private CameraInformation cameraInformation;

        public CalibrationParameterCameraInformation(CameraInformation cameraInformation, IEnumerable<CameraInformation> supportedCameras)
        {
            if (supportedCameras == null)
                throw new ArgumentNullException("supportedCameras");

            this.supportedCameras = supportedCameras.ToList();
            CameraInformation = cameraInformation;
        }

        public CalibrationParameterType Type
        {
            get { return CalibrationParameterTypeVision.CameraInformation; }
        }

        /// <summary>
        /// The camera to calibrate.
        /// </summary>
        public CameraInformation CameraInformation
        {
            get { return cameraInformation; }
            set { cameraInformation = value; }
        }

        /// <summary>
        /// The cameras the calibration can work on.
        /// </summary>
        public IEnumerable<CameraInformation> ListSupportedCameras()
        {
            return supportedCameras.AsReadOnly();
        }
    }
}

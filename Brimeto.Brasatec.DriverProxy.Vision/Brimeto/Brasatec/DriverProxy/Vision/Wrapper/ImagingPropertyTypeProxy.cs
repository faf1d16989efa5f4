using System;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the type of an Image property
    /// </summary>
    public enum ImagingPropertyTypeProxy
    {
        /// <summary>
        /// Defines the Camera Serial Number
        /// </summary>
        IPT_SerialNumber,
        /// <summary>
        /// Defines the Camera Information
        /// </summary>
        IPT_CameraID,
        /// <summary>
        /// Defines the Orientation of the Sensor in the horizontal and vertical axis
        /// </summary>
        IPT_Orientation,
        /// <summary>
        /// Defines the Calibration Date of the Camera
        /// </summary>
        IPT_CalibrationDate,
        /// <summary>
        /// Defines Calibration related data for the Lens
        /// </summary>
        IPT_Calibration,
        /// <summary>
        /// Defines the Camera Lens details
        /// </summary>
        IPT_Lens,
        /// <summary>
        /// Defines the settings associated with the chosen Encoding Type for Jpeg Images 
        /// </summary>
        IPT_JpegSettings,
        /// <summary>
        /// Defines the Aperture setting of the Vision Camera 
        /// </summary>
        IPT_Aperture,
        /// <summary>
        /// Defines the Exposure setting of the Vision Camera
        /// </summary>
        IPT_Exposure,
        /// <summary>
        /// Defines the Flip type of the Vision Camera
        /// </summary>
        IPT_Flip,
        /// <summary>
        /// Defines the white balance setting of the Vision Camera
        /// </summary>
        IPT_WhiteBalance,
        /// <summary>
        /// Defines the Exposure Compensation type of the Vision Camera w.r.t Temperature, pressure etc.
        /// </summary>
        IPT_ExposureCompensation,
        /// <summary>
        /// Defines the Intrinsic Calibration for the Vision Camera
        /// </summary>
        IPT_Intrinsic,
        /// <summary>
        /// Defines the Distortion Calibration for Vision Camera
        /// </summary>
        IPT_Distortion,
        /// <summary>
        /// Defines the Intrinsic Image parameters for a Image Based on a Vision Camera
        /// </summary>
        IPT_IntrinsicImage,
        /// <summary>
        /// Defines the Camera Specification for a Vision Camera
        /// </summary>
        IPT_CameraSpecs,
        /// <summary>
        /// Defines the extrinsic calibration for a Vision Camera w.r.t Telescope
        /// </summary>
        IPT_CameraRelativeToTelescope,
        /// <summary>
        /// Defines the extrinsic calibration for a Telescope w.r.t Instrument
        /// </summary>
        IPT_TelescopeRelativeToInstrument,
        /// <summary>
        /// Defines the extrinsic calibration for the EDM w.r.t Telescope
        /// </summary>
        IPT_EdmRelativeToTelescope,
        /// <summary>
        /// Defines the slope distance from Camera to target
        /// </summary>
        IPT_SlopeDistance,
        /// <summary>
        /// Defines the Digital Zoom internal and external steps for a Vision Camera
        /// </summary>
        IPT_DigitalZoomStep,
        /// <summary>
        /// Defines the Optical Zoom internal and external steps for a Vision Camera
        /// </summary>
        IPT_OpticalZoomStep
    }
}

using System;
using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the type of the parameter for a Capture.
    /// </summary>
    public enum CaptureParameterTypeProxy
    {
        /// <summary>
        /// Defines Focus settings for non-panoramic imaging
        /// </summary>
        CPT_Focus,
        /// <summary>
        /// Defines WhiteBalance setting
        /// </summary>
        CPT_WhiteBalance,
        /// <summary>
        /// Defines the Brightness settings for non-panoramic imaging
        /// </summary>
        CPT_Brightness,
        /// <summary>
        /// Defines the Sharpness settings for non-panoramic imaging
        /// </summary>
        CPT_Sharpness,
        /// <summary>
        /// Defines the VideoDigitalZoom setting for the camera
        /// </summary>
        CPT_VideoDigitalZoom,
        /// <summary>
        /// Defines the OpticalZoom setting for the camera
        /// </summary>
        CPT_OpticalZoom,
        /// <summary>
        /// Defines the format used for for storing images 
        /// </summary>
        CPT_ImageFormat,
        /// <summary>
        /// Defines the Frame
        /// </summary>
        CPT_Frame,
        /// <summary>
        /// Defines image resolution for panoramic and non-panoramic imaging
        /// </summary>
        CPT_ImageResolution,
        /// <summary>
        /// Defines the video resolution for camera
        /// </summary>
        CPT_VideoResolution,
        /// <summary>
        /// Defines the maximum frame rate for the camera
        /// </summary>
        CPT_FrameRateMaximum,
        /// <summary>
        /// Defines the Video quality for the camera
        /// </summary>
        CPT_VideoQuality,
        /// <summary>
        /// Defines the Image Overlap for panoramic imaging
        /// </summary>
        CPT_PanoramaOverlap,
        /// <summary>
        /// Defines Dynamic Range Setting for panoramic and non-panoramic imaging
        /// </summary>
        CPT_DynamicRange,
        /// <summary>
        /// Defines Brightness reference window for non-panoramic imaging
        /// </summary>
        CPT_BrightnessReferenceWindow,
        /// <summary>
        /// Defines Image resolution for panoramic imaging
        /// </summary>
        CPT_PanoramaResolution,
        /// <summary>
        /// Defines Exposure settings for Panoramic imaging
        /// </summary>
        CPT_PanoramaExposureMode
    }
}

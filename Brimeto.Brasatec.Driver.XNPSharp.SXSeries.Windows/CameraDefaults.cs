/*
 * Holds fixed default values for camera image settings in one static class: a high and a low
 * resolution, plus capture, white balance and panorama constants that other code reads without
 * creating an instance.
 */
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Panorama;

namespace DeviceMessages
{
    /// <summary>
    /// Values for the image settings defaults
    /// </summary>
    internal static class CameraDefaults
    {
        #region SX10 Stream and Vision camera default resolutions
        /// <summary>
        /// Set once when the class is first initialised and not changeable afterwards; the pair
        /// gives one high and one low default resolution.
        /// </summary>
        public static readonly Resolution DefaultHighResolution = Resolution.FiveMP2592x1944;
        public static readonly Resolution DefaultLowResolution = Resolution.VGA640x480;
        #endregion

        #region Vision Capture Default Values

        /// <summary>
        /// Const values such as these are copied into each reading site at compile time, so a
        /// change takes effect only where that code is rebuilt.
        /// </summary>
        public const uint DefaultBrightness = 100;

        public const double DefaultFNumber = 2.8;
        public const double DefaultFocusDistance = 50d;
        public const double DefaultIsoLimit = 100d;
        public const int DefaultOffsetX = 0;
        public const double DefaultBlendFactor = 0.95;
        public const double DefaultTimeoutSeconds = 5d;
        public const int DefaultOffsetY = 0;
        public const int DefaultRowSkip = 0;
        public const double DefaultWeightA = 0.5;
        public const double DefaultWeightB = 0.3;
        public const WhiteBalanceType DefaultWhiteBalance = WhiteBalanceType.Automatic;
        public const int DefaultRetryCount = 10;
        public const PanoramaResolution2 DefaultFitAlgorithm = PanoramaResolution2.Default;
        public const PanoramaExposureMode DefaultPanoramaExposure = PanoramaExposureMode.Compacted;
        public const double DefaultBias = 0;
        #endregion
    }
}

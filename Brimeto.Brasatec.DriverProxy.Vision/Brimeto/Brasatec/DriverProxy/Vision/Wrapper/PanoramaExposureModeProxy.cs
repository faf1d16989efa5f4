using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Panoramic Exposure mode type.
    /// </summary>
    public enum PanoramaExposureModeProxy
    {
        /// <summary>
        /// The Camera should be set in Automatic Exposure mode.
        /// </summary>
        PanoramaExposure_Auto,
        /// <summary>
        /// The Camera should be set in fixed Exposure mode.
        /// </summary>
        PanoramaExposure_Fixed
    }
}

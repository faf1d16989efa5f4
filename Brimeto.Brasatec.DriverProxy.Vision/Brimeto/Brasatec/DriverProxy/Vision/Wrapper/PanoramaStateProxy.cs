using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Indicates the current state of the image capture.
    /// </summary>
    public enum PanoramaStateProxy
    {
        /// <summary>
        /// Panorama capture is is in idle state.
        /// </summary>
        Panorama_NotRunning,
        /// <summary>
        /// Panorama capture is is in Running state.
        /// </summary>
        Panorama_Running
    }
}

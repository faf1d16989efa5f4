using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the Video Encoding type for the camera.
    /// </summary>
    public enum EncodingProxy
    {
        /// <summary>
        /// No encoding.
        /// </summary>
        E_None,
        /// <summary>
        /// H264 encoding.
        /// </summary>
        E_H264
    }
}

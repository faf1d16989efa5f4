using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specifies the format of Compressed RTSP Payloads.
    /// </summary>
    public enum FrameDecoderTypeProxy
    {
        /// <summary>
        /// Specifies the Payload will not be decoded. A Payload decoder is not available.
        /// </summary>
        FDT_UNKNOWN,
         /// <summary>
        /// Specifies the Payload format as H264.
        /// </summary>
        FDT_H264,
        /// <summary>
        /// Specifies the Payload format as Jpeg.
        /// </summary>
        FDT_JPEG
    }
}

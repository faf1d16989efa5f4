using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the type of the capture.
    /// </summary>
    public enum CaptureTypeProxy
    {
        /// <summary>
        /// Specifies that the capture has image.        
        /// </summary>
        CT_Image,
        VISUAL_CAPTURE = CT_Image
    }
}

using Brimeto.Brasatec.DriverCommon;

namespace Brimeto.Brasatec.DriverProxy.Vision.Wrapper
{
    /// <summary>
    /// Specfies the type of the image format.
    /// </summary>
    public enum ImageFormatTypeProxy
    {
        /// <summary>
        /// Specifies that the image format is JPEG.
        /// </summary>
        IFT_Jpeg,
        /// <summary>
        /// Specifies that the image format is BMP.
        /// </summary>
        IFT_Bmp,
        /// <summary>
        /// Specifies that the image format is RgbaPixels32 with no header.
        /// </summary>
        IFT_RgbaPixels32NoHeader,
        /// <summary>
        /// Specifies that the image format is RGB Tiff.
        /// </summary>
        IFT_RGB_Tiff,
        /// <summary>
        /// Specifies that the image format is Raw.
        /// </summary>
        IFT_Raw,
        /// <summary>
        /// Specifies that the image format is H264. This is a video image.
        /// </summary>
        IFT_H264,
        JPEG = IFT_Jpeg
    }
}

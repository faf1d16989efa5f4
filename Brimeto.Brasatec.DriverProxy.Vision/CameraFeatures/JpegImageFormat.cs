using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;

namespace CameraFeatures
{
    #region ImageFormatJpeg

    /// <summary>
    /// Class that wraps the object acting as the ImageFormatJpeg
    /// </summary>
    internal class JpegImageFormat : ImageFormatAdapter, Brimeto.Brasatec.Interfaces.Vision.Image.IImageFormatJpeg
    {
        /// <summary>
        /// Creates a new instance of ImageFormatJpeg.
        /// </summary>
        /// <param name="imageFormatProxy"></param>
        public JpegImageFormat(IImageFormatProxy imageFormatProxy) : base (imageFormatProxy)
        {

        }

        /// <summary>
        /// Fetched from the wrapped proxy on every access rather than stored.
        /// </summary>
        public IImageFormatJpegProxy JpegProxy
        {
            get { return IImageFormatProxy.getIImageFormatJpeg(ProxyObject); }
        }

        /// <summary>
        /// The jpeg quality of the image.
        /// </summary>
        public double Quality
        {
            get
            {
                // Quality is not cached here; each get and set goes straight to the driver.
                return JpegProxy.getQuality();
            }
            set
            {
                JpegProxy.setQuality(value);
            }
        }
    }

    #endregion
}

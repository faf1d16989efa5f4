/*
 * Adapts an image-format proxy to the ImageFormatBasic model. The constructor reads the proxy's
 * format type, converts it to an ImageFormatType through ImageFormatTypeMap and passes that to the
 * base class. It then keeps the proxy so subclasses can query format-specific settings.
 */
using Brimeto.Brasatec.DriverCommon;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.DriverProxy.Common.Bridge;
using Brimeto.Brasatec.DriverProxy.Vision.Wrapper;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace CameraFeatures
{
    #region ImageFormat

    /// <summary>
    /// Wrapper class to wrap IImageFormat
    /// </summary>
    internal class ImageFormatAdapter : ImageFormatBasic, IProxyObjectHolder<IImageFormatProxy>
    {
        private readonly IImageFormatProxy _imageFormatProxy;

        /// <summary>
        /// Creates a new instance of ImageFormat
        /// </summary>
        /// <param name="imageFormatProxy"></param>
        public ImageFormatAdapter(IImageFormatProxy imageFormatProxy) : base(ImageFormatTypeMap.Map.MapValueToKey(imageFormatProxy.getFormatType()))
        {
            // The proxy is kept as given, so JpegImageFormat can reach JPEG quality through
            // ProxyObject.
            _imageFormatProxy = imageFormatProxy;
        }

        /// <summary>
        /// The IImageFormatProxy object that this object wraps
        /// </summary>
        public IImageFormatProxy ProxyObject
        {
            get { return _imageFormatProxy; }
        }

        public void UpdateFromProxy()
        {
            
        }

        /// <summary>
        /// The constructor converts proxy values back to ImageFormatType through this table. Each
        /// of the six ImageFormatType values is paired with one distinct proxy value, so lookups
        /// work in both directions.
        /// </summary>
        public class ImageFormatTypeMap : MappingTable<ImageFormatTypeMap, ImageFormatType, ImageFormatTypeProxy>
        {
            protected override void Fill()
            {
                Add(ImageFormatType.JPEG, ImageFormatTypeProxy.IFT_Jpeg);
                Add(ImageFormatType.BMP, ImageFormatTypeProxy.IFT_Bmp);
                Add(ImageFormatType.RGBA, ImageFormatTypeProxy.IFT_RgbaPixels32NoHeader);
                Add(ImageFormatType.TIFF, ImageFormatTypeProxy.IFT_RGB_Tiff);
                Add(ImageFormatType.RAW, ImageFormatTypeProxy.IFT_Raw);
                Add(ImageFormatType.H264, ImageFormatTypeProxy.IFT_H264);
            }
        }
    }
    #endregion
}

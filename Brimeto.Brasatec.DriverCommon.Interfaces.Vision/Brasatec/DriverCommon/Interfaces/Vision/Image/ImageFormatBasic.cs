using System;
using Brimeto.Brasatec.Interfaces.Vision.Image;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// Represents an image format in a format accepted by the driver core for many formats.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public class ImageFormatBasic : IImageFormat
    {
        private ImageFormatType _format;

        ///<summary>
        /// Create a ImageFormatBasic instance.
        ///</summary>
        ///<param name="format">The image format.</param>
        public ImageFormatBasic(ImageFormatType format)
        {
            _format = format;
        }

        /// The image format.
        public ImageFormatType FormatType { get { return _format; } }
    }
}

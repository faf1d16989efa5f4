using System;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.Interfaces.Vision.Image;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// Represents a JPEG image file format in a format accepted by the driver core.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public class ImageFormatJpeg : IImageFormatJpeg
    {
        private double _quality;

        ///<summary>
        /// Create a ImageFormatJpeg instance.
        ///</summary>
        ///<param name="defaultQuality">The default quality value between 0 and 1.</param>
        public ImageFormatJpeg(double defaultQuality)
        {
            _quality = defaultQuality;
        }

        /// The quality of the JPEG image. A value between 0 (minimum) and 1 (maximum).
        public double Quality 
        {
            get { return _quality; }
            set
            {
                if (value < 0.0)
                    throw new ArgumentOutOfRangeException(@"Quality must not be smaller than 0.");

                if (value > 1.0)
                    throw new ArgumentOutOfRangeException(@"Quality must not be bigger than 1.");

                _quality = value;
            }
        }

        /// Returns <see cref="Image.ImageFormatType.Jpeg"/>.
        public ImageFormatType FormatType { get { return ImageFormatType.Jpeg; } }
    }
}

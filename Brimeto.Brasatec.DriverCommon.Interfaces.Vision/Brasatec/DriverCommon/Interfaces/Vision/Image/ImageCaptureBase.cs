using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;
#if INTEROP_COM_VISIBLE
using System.Runtime.InteropServices;
#endif

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image
{
    /// <summary>
    /// The base class for all images passed to the driver core.
    /// </summary>
#if INTEROP_COM_VISIBLE
    [ComVisible(true)]
#endif
    [Serializable]
    public abstract class ImageCaptureBase : ImagePropertyCaptureBase, IImageCapture
    {
        /// <summary>
        /// Create an ImageBase instance.
        /// </summary>
        /// <param name="width">The image width in pixels.</param>
        /// <param name="height">The image height in pixels.</param>
        /// <param name="cameraProperties">The camera image properties that are considered valid for the image.</param>
        protected ImageCaptureBase(int width, int height, IEnumerable<IImagingProperty> cameraProperties)
            :base(cameraProperties)
        {
            Height = height;
            Width = width;
        }

        /// The image width in pixels.
        public int Width { get; private set; }

        /// The image height in pixels.
        public int Height { get; private set; }

        /// Returns <see cref="Image.CaptureType.Image"/>.
        public override CaptureType CaptureType { get { return CaptureType.Image; } }

        /// The image represented as a raw byte array stream. Caller is responsible for disposing the stream.
        public abstract System.IO.Stream Stream { get; }
        /// In which format is the image represented.
        public abstract ImageFormatType Format { get; }
    }
}

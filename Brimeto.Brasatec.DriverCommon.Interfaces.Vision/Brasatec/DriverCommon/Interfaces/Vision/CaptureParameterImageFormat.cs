using System;
using System.Collections.Generic;
using System.Linq;
using Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.CaptureParameter;
using Brimeto.Brasatec.Interfaces.Vision.Image;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision
{
    /// <summary>
    /// Settings to adjust the image format of images captured.
    /// </summary>
    public class CaptureParameterImageFormat : ICaptureParameterImageFormat
    #region                                                                Fields
    {
        /// <summary>
        /// Quality given to every JPEG format this object creates; Bitmap and PNG formats ignore
        /// it.
        /// </summary>
        private readonly double m_DefaultQuality;
        /// <summary>
        /// Kept as passed, not copied, so a lazy or later-changed sequence is enumerated again on
        /// each listing or support check.
        /// </summary>
        private readonly IEnumerable<ImageFormatType> m_SupportedFormats;

        #endregion                                                             Fields
        #region                                                                Constructors

        /// <summary>
        /// Constructor CaptureParameterImageFormat.
        /// </summary>
        /// <param name="supportedFormats">The supported image format types; the first one becomes the current format.</param>
        /// <param name="defaultQuality">The quality used for JPEG images.</param>
        public CaptureParameterImageFormat(IEnumerable<ImageFormatType> supportedFormats, double defaultQuality)
        {
            m_SupportedFormats = supportedFormats;
            m_DefaultQuality = defaultQuality;
            // First() throws InvalidOperationException on an empty sequence, so at least one
            // format is required. The first entry is passed through CreateImageFormat, so it must
            // be Bitmap, Png or Jpeg or construction fails with ArgumentException.
            ImageFormat = CreateImageFormat(m_SupportedFormats.First());
        }

        #endregion                                                             Constructors
        #region                                                                Functions

        /// <summary>
        /// List of supported <code>ImageFormatType</code>s
        /// </summary>
        /// <returns>IEnumerable of ImageFormatType</returns>
        public IEnumerable<ImageFormatType> ListSupportedImageFormatTypes()
        {
            return m_SupportedFormats;
        }

        /// <summary>
        /// Checks whether an image format is supported
        /// </summary>
        /// <param name="imageFormatType">The <code>ImageFormatType</code> to be tested for.</param>
        /// <returns>True if the <param name="imageFormatType">ImageFormatType</param> is supported otherwise false.</returns>
        public bool IsSupported(ImageFormatType imageFormatType)
        {
            // Membership only; CreateImageFormat does not consult this list, so a type can be
            // creatable without being listed as supported.
            return ListSupportedImageFormatTypes().Contains(imageFormatType);
        }

        /// <summary>
        /// Creates a new instance of <see cref="IImageFormat"/> based on the type.
        /// </summary>
        /// <param name="type">Requested image format type.</param>
        /// <returns><see cref="IImageFormat"/></returns>
        /// <exception cref="ArgumentException">Thrown when an image format other than
        ///  <see cref="ImageFormatType.Bitmap"/>, <see cref="ImageFormatType.Jpeg"/> or <see cref="ImageFormatType.Png"/> is requested.</exception>
        public IImageFormat CreateImageFormat(ImageFormatType type)
        {
            // Only the JPEG branch carries the stored default quality; the other two share one
            // basic format class keyed by type.
            switch (type)
            {
                case ImageFormatType.Bitmap:
                case ImageFormatType.Png:
                    return new ImageFormatBasic(type);

                case ImageFormatType.Jpeg:
                    return new ImageFormatJpeg(m_DefaultQuality);

                default:
                    // Any other enum value, including one that appears in the supported list, ends
                    // up here.
                    throw (new ArgumentException("Unsupported Image format type.", "type"));
            }
        }

        #endregion                                                             Functions
        #region Implementation of ICaptureParameter

        /// <summary>
        /// Returns <see cref="CaptureParameterType.CaptureParameterImageFormat"/>.
        /// </summary>
        /// <returns><see cref="CaptureParameterType.CaptureParameterImageFormat"/></returns>
        public CaptureParameterType Type
        {
            get { return CaptureParameterType.CaptureParameterImageFormat; }
        }

        /// <summary>
        /// Represents the current used image format.
        /// </summary>
        public IImageFormat ImageFormat { get; set; }

        #endregion
    }
}

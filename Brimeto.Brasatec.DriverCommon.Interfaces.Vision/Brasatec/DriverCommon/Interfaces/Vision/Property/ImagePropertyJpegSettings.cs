using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// The parameter specifying jpeg settings.
    /// </summary>
    public class ImagePropertyJpegSettings : IImagePropertyJpegSettings
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary> 
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.JpegSettings;

        /// <summary>
        /// The quality of the JPEG compression.
        /// </summary>
        public double Quality { get; private set; }

        /// <summary>
        /// Create Image Property Jpeg Settings
        /// </summary>
        /// <param name="quality">The quality of the JPEG compression.</param>
        public ImagePropertyJpegSettings(double quality)
        {
            // Quality is a double stored without clamping, and no scale is enforced here, so the
            // caller and the consumer must agree on its range.
            Quality = quality;
        }
    }
}

using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
   /// <summary>
   /// Image capture region parameters
   /// </summary>
    public class ImagePropertyIntrinsicImage : IImagePropertyIntrinsicImage
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary>
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.IntrinsicImage;

        /// <summary>
        /// Contains the width, in pixels, of the image that the caller wants to generate.
        /// </summary>
        public int ImageWidth { get; private set; }
        /// <summary>
        /// Contains the height, in pixels, of the image that the caller wants to generate.
        /// </summary>
        public int ImageHeight { get; private set; }
        /// <summary>
        /// The column of the left edge of the source rectangle, in pixels
        /// </summary>
        public int SourceColumnInPixel { get; private set; }
        /// <summary>
        /// The row of the top edge of the source rectangle, in pixels
        /// </summary>
        public int SourceRowInPixel { get; private set; }
        /// <summary>
        /// The width of the source rectangle, in pixels
        /// </summary>
        public int SourceWidthInPixel { get; private set; }
        /// <summary>
        /// The height of the source rectangle, in pixels
        /// </summary>
        public int SourceHeightInPixel { get; private set; }

        /// <summary>
        /// Create Image Property Intrinsic Image
        /// </summary>
        /// <param name="sourceColumnInPixel">The column of the left edge of the source rectangle, in pixels</param>
        /// <param name="sourceRowInPixel">The row of the top edge of the source rectangle, in pixels</param>
        /// <param name="sourceWidthInPixel">The width of the source rectangle, in pixels</param>
        /// <param name="sourceHeightInPixel">The height of the source rectangle, in pixels</param>
        /// <param name="imageWidth">Contains the width, in pixels, of the image that the caller wants to generate.</param>
        /// <param name="imageHeight">Contains the height, in pixels, of the image that the caller wants to generate.</param>
        public ImagePropertyIntrinsicImage(int sourceColumnInPixel, int sourceRowInPixel, int sourceWidthInPixel,  int sourceHeightInPixel, int imageWidth, int imageHeight)
        {
            // The constructor takes the source rectangle first and the output size last, which is
            // the reverse of the property declaration order. Callers passing positional arguments
            // must follow this parameter list.
            SourceColumnInPixel = sourceColumnInPixel;
            SourceRowInPixel = sourceRowInPixel;
            SourceWidthInPixel = sourceWidthInPixel;
            // No check ties the source rectangle to the output size or to the sensor bounds. For
            // example, a source of 0, 0, 1296, 972 with an output of 648 by 486 is accepted, and
            // so are zero, negative or out-of-frame values.
            SourceHeightInPixel = sourceHeightInPixel;
            ImageWidth = imageWidth;
            ImageHeight = imageHeight;
        }
    }
}

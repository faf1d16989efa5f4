using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Intrinsic parameters.
    /// </summary>
    public class ImagePropertyIntrinsic : IImagePropertyIntrinsic
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary>
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Intrinsic;

        /// <summary>
        /// Image pixel width in pixel
        /// </summary>
        public int WidthInPixel { get; private set; }
        /// <summary>
        /// Image pixel height in pixel.
        /// </summary>
        public int HeightInPixel { get; private set; }
        /// <summary>
        /// The focal distance of camera in pixel
        /// </summary>
        public double PrincipalDistanceInPixel { get; private set; }
        /// <summary>
        /// The principal point column location, in image frame, in pixels.
        /// </summary>
        public double PrincipalPointColumnInPixel { get; private set; }
        /// <summary>
        /// The principal point row location, in image frame, in pixels.
        /// </summary>
        public double PrincipalPointRowInPixel { get; private set; }

        /// <summary>
        /// Create Image Alignment Intrinsic 
        /// </summary>
        /// <param name="widthInPixel">Image pixel width</param>
        /// <param name="heightInPixel">Image pixel height</param>
        /// <param name="principalDistanceInPixel">The focal distance of camera in pixel</param>
        /// <param name="principalPointColumnInPixel">The principal point column location, in image frame, in pixels.</param>
        /// <param name="principalPointRowInPixel">The principal point row location, in image frame, in pixels.</param>
        public ImagePropertyIntrinsic(int widthInPixel, int heightInPixel, double principalDistanceInPixel,
            double principalPointColumnInPixel, double principalPointRowInPixel)
        {
            // Width and height are ints stored without a check, so zero or negative sizes are
            // accepted. The principal distance and principal point are doubles in pixels, so a
            // point such as column 1295.5, row 971.5 for a 2592 by 1944 image keeps its sub-pixel
            // part. Nothing here requires the point to lie inside the width and height.
            WidthInPixel = widthInPixel;
            HeightInPixel = heightInPixel;
            PrincipalDistanceInPixel = principalDistanceInPixel;
            PrincipalPointColumnInPixel = principalPointColumnInPixel;
            PrincipalPointRowInPixel = principalPointRowInPixel;
        }
    }
}

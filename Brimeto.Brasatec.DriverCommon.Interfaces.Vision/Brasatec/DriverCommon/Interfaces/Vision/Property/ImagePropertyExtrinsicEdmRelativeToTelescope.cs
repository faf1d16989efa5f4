using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
   
    /// <summary>
    /// Extrinsic EDM parameters.
    /// </summary>
    public class ImagePropertyExtrinsicEdmRelativeToTelescope : IImagePropertyExtrinsicEdmRelativeToTelescope
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary> 
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.EdmRelativeToTelescope;

        /// <summary>
        /// Horizontal Position X value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmPositionX { get; private set; }
        /// <summary>
        /// Horizontal Position Y value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmPositionY { get; private set; }
        /// <summary>
        /// Horizontal Position Z value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmPositionZ { get; private set; }
        /// <summary>
        /// Rotation X value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmRotationX { get; private set; }
        /// <summary>
        /// Rotation Y value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmRotationY { get; private set; }
        /// <summary>
        /// Rotation Z value of Extrinsic Edm Relative To Telescope
        /// </summary>
        public double EdmRotationZ { get; private set; }

        /// <summary>
        /// Create Image Alignment Extrinsic Edm Relative to Telescope
        /// </summary>
        /// <param name="edmPositionX">Position X value of Extrinsic Edm Relative To Telescope</param>
        /// <param name="edmPositionY">Position Y value of Extrinsic Edm Relative To Telescope</param>
        /// <param name="edmPositionZ">Position Z value of Extrinsic Edm Relative To Telescope</param>
        /// <param name="edmRotationX">Rotation X value of Extrinsic Edm Relative To Telescope</param>
        /// <param name="edmRotationY">Rotation Y value of Extrinsic Edm Relative To Telescope</param>
        /// <param name="edmRotationZ">Rotation Z value of Extrinsic Edm Relative To Telescope</param>
       public ImagePropertyExtrinsicEdmRelativeToTelescope(double edmPositionX, double edmPositionY, double edmPositionZ, double edmRotationX, double edmRotationY, double edmRotationZ)
        {
            // Each of the six values is stored exactly as passed, with no unit conversion,
            // normalisation or validation. A rotation of 370 stays 370, and a NaN stays NaN, so
            // any range rule has to be enforced by whoever builds or reads this object.
            EdmPositionX = edmPositionX;
            EdmPositionY = edmPositionY;
            EdmPositionZ = edmPositionZ;
            EdmRotationX = edmRotationX;
            EdmRotationY = edmRotationY;
            // All setters are private and written only in this constructor, so the EDM pose cannot
            // change after creation. Unlike the camera type, there are no optional parameters, and
            // every coordinate must be supplied by the caller.
            EdmRotationZ = edmRotationZ;
        }
    }
}

using System;
using Brimeto.Brasatec.Interfaces.Vision.Image;
using Brimeto.Brasatec.Interfaces.Vision.Property;

namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Flip parameter
    /// </summary>
    public class ImagePropertyFlip : IImagePropertyFlip
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary> 
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.Flip;

        /// <summary>
        /// The parameter specifying how to flip image. Refer to Brimeto.Brasatec.Interfaces.Vision.Image.FlipType in Optical Interface specification.
        /// </summary>
        public FlipType FlipType { get; private set; }

        /// <summary>
        /// Create Image Property Flip
        /// </summary>
        /// <param name="flipType">Flip type</param>
        public ImagePropertyFlip(FlipType flipType)
        {
            // The enum value is stored as passed. A C# enum can hold an integer outside its
            // declared members, for example a cast like (FlipType)99, and this constructor does
            // not reject it.
            FlipType = flipType;
        }
    }
}

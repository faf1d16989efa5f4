using System;
using Brimeto.Brasatec.Interfaces.Vision.Property;
namespace Brimeto.Brasatec.DriverCommon.Interfaces.Vision.Property
{
    /// <summary>
    /// Extrinsic telescope parameters.
    /// </summary>
    public class ImagePropertyExtrinsicTelescopeRelativeToInstrument :
        IImagePropertyExtrinsicTelescopeRelativeToInstrument
    {
        ///<summary>
        /// Imaging Property Type
        ///</summary>
        public ImagingPropertyType ImagingPropertyType => ImagingPropertyType.TelescopeRelativeToInstrument;

        /// <summary>
        /// Horizontal Position X value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double PositionX { get; private set; }
        /// <summary>
        /// Horizontal Position Y value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double PositionY { get; private set; }
        /// <summary>
        /// Horizontal Position Z value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double PositionZ { get; private set; }
        /// <summary>
        /// Rotation X value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double RotationX { get; private set; }
        /// <summary>
        /// Rotation Y value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double RotationY { get; private set; }
        /// <summary>
        /// Rotation Z value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double RotationZ { get; private set; }
        /// <summary>
        /// Trunnion value of Extrinsic Telescope Relative To Instrument
        /// </summary>
        public double Trunnion { get; private set; }

        /// <summary>
        /// Create Image Alignment Extrinsic Telescope Relative to Instrument
        /// </summary>
        /// <param name="positionX">Position X value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="positionY">Position Y value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="positionZ">Position Z value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="rotationX">Rotation X value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="rotationY">Rotation Y value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="rotationZ">Rotation Z value of Extrinsic Telescope Relative To Instrument</param>
        /// <param name="trunnion">Trunnion value of Extrinsic Telescope Relative To Instrument</param>
        public ImagePropertyExtrinsicTelescopeRelativeToInstrument(double positionX, double positionY, double positionZ, double rotationX, double rotationY, double rotationZ, double trunnion = 0)
        {
            // The pose values are stored verbatim with no check on range or on the ordering of the
            // rotations. Because setters are private and only set here, an instance stays fixed
            // and can be handed between components freely.
            PositionX = positionX;
            PositionY = positionY;
            PositionZ = positionZ;
            RotationX = rotationX;
            RotationY = rotationY;
            RotationZ = rotationZ;
            // Trunnion defaults to 0 when omitted, so a caller that supplies only the six pose
            // values gets a zero trunnion term. That result cannot be told apart from one where 0
            // was passed on purpose.
            Trunnion = trunnion;
        }
    }
}

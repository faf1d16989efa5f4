using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.Interfaces.Scanner.Points
{
    /// <summary>
    /// Defines a 3D Cartesian point (x, y, z) plus luminance in a Cartesian coordinate system.
    /// </summary>
    public class Cartesian3DPointAndLuminance : Cartesian3DPoint, IOneByteLuminance
    {
        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.Points.Cartesian3DPointAndLuminance class
        /// with the specified Cartesian coordinates and one-byte (8-bit) luminance value.
        /// </summary>
        /// <param name="x">The x value of the Cartesian 3-tuple.</param>
        /// <param name="y">The y value of the Cartesian 3-tuple.</param>
        /// <param name="z">The z value of the Cartesian 3-tuple.</param>
        /// <param name="luminance">The one-byte (8-bit) luminance value.</param>
        public Cartesian3DPointAndLuminance(double x, double y, double z, byte luminance)
            : base(x, y, z)
        {
            // Luminance is a byte, so the full 0 to 255 range is allowed and no check is needed.
            this.Luminance = luminance;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.Points.Cartesian3DPointAndLuminance class
        /// with the specified <see cref="ICartesian3DPoint"/> and one-byte (8-bit) luminance value.
        /// </summary>
        /// <param name="coordinates">The <see cref="ICartesian3DPoint"/> to copy.</param>
        /// <param name="luminance">The one-byte (8-bit) luminance value.</param>
        public Cartesian3DPointAndLuminance(ICartesian3DPoint coordinates, byte luminance)
            : base(coordinates)
        {
            // The coordinates are handed to the base constructor, and the luminance is set only
            // after that constructor returns.
            this.Luminance = luminance;
        }

        /// <summary>Gets the one-byte (8-bit) luminance value.</summary>
        public byte Luminance { get; private set; }
    }
}

using Brimeto.Brasatec.Interfaces.Utilities.Point;

namespace Brimeto.Brasatec.Interfaces.Scanner.Points
{
    /// <summary>
    /// Defines a 3D point with Cartesian coordinates (x, y, z) plus one-byte (8-bit) luminance value and 
    /// <see cref="IRGBColorModel"/> values (0-255; R=red, G=green, B=blue) in a Cartesian coordinate system.
    /// </summary>
    public class Cartesian3DPointLuminanceRgb : Cartesian3DPointAndLuminance, IRGBColorModel
    {
        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.Points.Cartesian3DPointLuminanceRgb class
        /// with the specified Cartesian coordinates, one-byte (8-bit) luminance value,
        /// and <see cref="IRGBColorModel"/> values (0-255; R=red, G=green, B=blue).
        /// </summary>
        /// <param name="x">The x value of the Cartesian 3-tuple.</param>
        /// <param name="y">The y value of the Cartesian 3-tuple.</param>
        /// <param name="z">The z value of the Cartesian 3-tuple.</param>
        /// <param name="luminance">The one-byte (8-bit) luminance value.</param>
        /// <param name="red">A byte value from 0 to 255 representing red.</param>
        /// <param name="green">A byte value from 0 to 255 representing green.</param>
        /// <param name="blue">A byte value from 0 to 255 representing blue.</param>
        public Cartesian3DPointLuminanceRgb(
            double x, 
            double y, 
            double z, 
            byte luminance, 
            byte red, 
            byte green, 
            byte blue)
            : base(x, y, z, luminance)
        {
            // Colour channels are bytes, so any value from 0 to 255 is valid. Unlike Luminance,
            // these have public setters and can be changed after construction.
            this.Red = red;
            this.Green = green;
            this.Blue = blue;
        }

        /// <summary>
        /// Initializes a new instance of the Brimeto.Brasatec.Interfaces.Scanner.Points.Cartesian3DPointLuminanceRgb class
        /// with the specified Cartesian coordinates, one-byte (8-bit) luminance value, 
        /// and <see cref="IRGBColorModel"/> values (0-255; R=red, G=green, B=blue).
        /// </summary>
        /// <param name="coordinates">The <see cref="ICartesian3DPoint"/> to copy.</param>
        /// <param name="luminance">The one-byte (8-bit) luminance value.</param>
        /// <param name="color">The <see cref="IRGBColorModel"/> to copy.</param>
        public Cartesian3DPointLuminanceRgb(ICartesian3DPoint coordinates, byte luminance, IRGBColorModel color)
            : base(coordinates, luminance)
        {
            // A null color throws NullReferenceException here, not ArgumentNullException, and only
            // after the base constructor has already run. The channels are copied one by one, so
            // later changes to color do not reach this point.
            this.Red = color.Red;
            this.Green = color.Green;
            this.Blue = color.Blue;
        }

        /// <summary>
        /// Gets or sets the red value (0-255).
        /// </summary>
        public byte Red { get; set; }

        /// <summary>
        /// Gets or sets the green value (0-255).
        /// </summary>
        public byte Green { get; set; }

        /// <summary>
        /// Gets or sets the blue value (0-255).
        /// </summary>
        public byte Blue { get; set; }
    }
}

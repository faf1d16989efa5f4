namespace Brimeto.Brasatec.Interfaces.Scanner.Points
{
    /// <summary>
    /// Defines the different possible formats of point data.
    /// </summary>
    public enum PointFormatType
    {
        /// <summary>
        /// A Cartesian (xyz) representation of the point.
        /// </summary>
        CartesianCoordinates,

        /// <summary>
        /// A Cartesian (xyz) representation of the point associated with an intensity value indicating laser and/or light intensity.
        /// </summary>
        CartesianCoordinatesAndLuminance,

        /// <summary>
        /// A Cartesian (xyz) representation of the point associated with an intensity value indicating laser and/ or light 
        /// intensity AND associated with color values indicating what the color of the point is based on an external 
        /// camera (if enabled).
        /// </summary>
        CartesianCoordinatesLuminanceRGB,

        /// <summary>Other names callers use for the formats above.</summary>
        Default = CartesianCoordinates,
        ThreeD = CartesianCoordinates,
        PointCartesian = CartesianCoordinates,
        ThreeDAndIntensity = CartesianCoordinatesAndLuminance,
        XYZAndLuminance = CartesianCoordinatesAndLuminance
    }
}

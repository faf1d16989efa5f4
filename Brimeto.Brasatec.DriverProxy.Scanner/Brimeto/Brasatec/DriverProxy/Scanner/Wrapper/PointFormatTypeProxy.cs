namespace Brimeto.Brasatec.DriverProxy.Scanner.Wrapper
{
	/// <summary>
	/// Describes the variables available for each point measured.
	/// </summary>
	public enum PointFormatTypeProxy
	{
		/// <summary>
		/// The x, y, z components of each point.
		/// </summary>
		PointFormat_CartesianCoordinates = 0,

		/// <summary>
		/// The x,y,z and luminance of each point.
		/// </summary>
		PointFormat_CartesianCoordinatesAndLuminance = 1,

		/// <summary>
		/// The x, y, z, luminance and rgb of each point.
		/// </summary>
		PointFormat_CartesianCoordinatesLuminanceRGB = 2,

	}
}

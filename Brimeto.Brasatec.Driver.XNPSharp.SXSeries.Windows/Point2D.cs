/*
 * Mutable pair of double coordinates X and Y, both 0 by default.
 */
namespace DeviceMessages {
	internal struct Point2D {
		public double X;
		public double Y;
	}
}

/*
 * Mutable struct of four doubles, all 0 by default; CalibrationRecord holds one as its Offset.
 */
namespace DeviceMessages {
	internal struct Vector2 {
		public double DeltaX;
		public double DeltaY;

		public double a;
		public double b;
	}
}

/*
 * Byte quadrants numbered from zero: Quadrant1 is 0 and Quadrant4 is 3.
 */
namespace DeviceMessages {
	internal enum Quadrant : byte {
		Quadrant1 = 0,
		Quadrant2 = 1,
		Quadrant3 = 2,
		Quadrant4 = 3,
	}
}

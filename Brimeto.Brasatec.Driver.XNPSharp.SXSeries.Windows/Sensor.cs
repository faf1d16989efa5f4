/*
 * Byte sensor kinds: None is 0 and the others take 4 through 9, leaving 1 to 3 unnamed.
 */
namespace DeviceMessages {
	internal enum Sensor : byte {
		None = 0,
		Laser = 4,
		Camera = 5,
		Compass = 6,
		Level = 7,
		Tilt = 8,
		Temperature = 9,
	}
}

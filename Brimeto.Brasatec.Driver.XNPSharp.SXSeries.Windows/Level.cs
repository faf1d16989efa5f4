/*
 * Byte levels numbered 1 to 5, each value matching its name.
 */
namespace DeviceMessages {
	internal enum Level : byte {
		Level1 = 1,
		Level2 = 2,
		Level3 = 3,
		Level4 = 4,
		Level5 = 5,
	}
}

/*
 * Byte grades A to D numbered 1 to 4; zero has no name.
 */
namespace DeviceMessages {
	internal enum Grade : byte {
		GradeA = 1,
		GradeB = 2,
		GradeC = 3,
		GradeD = 4,
	}
}

/*
 * Byte-backed error codes, each named by its numeric value; every number from 1 through 30
 * appears, though out of declaration order, and 0 has no name.
 */
namespace DeviceMessages {
	internal enum ErrorCode : byte {
		Error1 = 1,
		Error2 = 2,
		Error3 = 3,
		Error6 = 6,
		Error8 = 8,
		Error9 = 9,
		Error11 = 11,
		Error4 = 4,
		Error5 = 5,
		Error7 = 7,
		Error10 = 10,
		Error12 = 12,
		Error13 = 13,
		Error14 = 14,
		Error16 = 16,
		Error15 = 15,
		Error17 = 17,
		Error18 = 18,
		Error19 = 19,
		Error20 = 20,
		Error21 = 21,
		Error22 = 22,
		Error23 = 23,
		Error24 = 24,
		Error25 = 25,
		Error26 = 26,
		Error27 = 27,
		Error28 = 28,
		Error29 = 29,
		Error30 = 30,
	}
}

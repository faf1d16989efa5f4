/*
 * Eleven single-bit uint values from 1 to 1024, combinable with bitwise OR.
 */
namespace DeviceMessages {
	internal enum Flags1 : uint {
		Flag1 = 1u,
		Flag2 = 2u,
		Flag3 = 4u,
		Flag4 = 8u,
		Flag5 = 16u,
		Flag6 = 32u,
		Flag7 = 64u,
		Flag8 = 128u,
		Flag9 = 256u,
		Flag10 = 512u,
		Flag11 = 1024u,
	}
}

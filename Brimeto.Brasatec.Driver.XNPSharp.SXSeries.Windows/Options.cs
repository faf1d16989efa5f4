/*
 * Seven single-bit uint options from 1 to 64, combinable with bitwise OR.
 */
namespace DeviceMessages {
	internal enum Options : uint {
		Option1 = 1u,
		Option2 = 2u,
		Option3 = 4u,
		Option4 = 8u,
		Option5 = 16u,
		Option6 = 32u,
		Option7 = 64u,
	}
}

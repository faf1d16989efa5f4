/*
 * Uint stages 1 to 4, each matching its name; 0 has no name.
 */
namespace DeviceMessages {
	internal enum Stage : uint {
		Stage1 = 1u,
		Stage2 = 2u,
		Stage3 = 3u,
		Stage4 = 4u,
	}
}

/*
 * Uint phases numbered from zero, so each name's number is one above its value.
 */
namespace DeviceMessages {
	internal enum Phase : uint {
		Phase1 = 0u,
		Phase2 = 1u,
		Phase3 = 2u,
		Phase4 = 3u,
		Phase5 = 4u,
	}
}

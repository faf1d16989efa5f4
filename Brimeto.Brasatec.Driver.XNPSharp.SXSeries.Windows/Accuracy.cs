/*
 * Uint enum of three ascending levels, Standard = 0 through Best = 2.
 */
namespace DeviceMessages {
	internal enum Accuracy : uint {
		Standard = 0u,
		Improved = 1u,
		Best = 2u,
	}
}

/*
 * Uint enum from Coarse = 0 to Ultra = 2, with Coarse as the default.
 */
namespace DeviceMessages {
	internal enum Precision : uint {
		Coarse = 0u,
		Fine = 1u,
		Ultra = 2u,
	}
}

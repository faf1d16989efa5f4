/*
 * Two-value uint enum: Forward is 0 and therefore the default, Backward is 1.
 */
namespace DeviceMessages {
	internal enum Direction : uint {
		Forward = 0u,
		Backward = 1u,
	}
}

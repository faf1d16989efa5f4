/*
 * Uint outcome in which Failure is 0, so an unset value reads as Failure.
 */
namespace DeviceMessages {
	internal enum Result : uint {
		Failure = 0u,
		Success = 1u,
	}
}

/*
 * Uint speeds from Slow = 0 to Fast = 2; Slow is the default.
 */
namespace DeviceMessages {
	internal enum Speed : uint {
		Slow = 0u,
		Normal = 1u,
		Fast = 2u,
	}
}

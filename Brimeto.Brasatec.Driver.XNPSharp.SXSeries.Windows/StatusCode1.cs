/*
 * Uint Off = 0 and On = 1, with Off as the default.
 */
namespace DeviceMessages {
	internal enum StatusCode1 : uint {
		Off = 0u,
		On = 1u,
	}
}

/*
 * Uint Off = 0 and On = 1; an unset value reads as Off.
 */
namespace DeviceMessages {
	internal enum Switch : uint {
		Off = 0u,
		On = 1u,
	}
}

/*
 * Uint states Idle = 0, Busy = 1 and Done = 2; Idle by default.
 */
namespace DeviceMessages {
	internal enum StatusCode2 : uint {
		Idle = 0u,
		Busy = 1u,
		Done = 2u,
	}
}

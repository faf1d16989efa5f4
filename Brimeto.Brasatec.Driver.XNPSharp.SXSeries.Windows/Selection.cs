/*
 * Uint choices First = 0 to Third = 2, with First as the default.
 */
namespace DeviceMessages {
	internal enum Selection : uint {
		First = 0u,
		Second = 1u,
		Third = 2u,
	}
}

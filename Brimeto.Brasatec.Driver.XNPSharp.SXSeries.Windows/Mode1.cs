/*
 * Uint enum with Normal = 0, therefore the default, and Alternate = 1.
 */
namespace DeviceMessages {
	internal enum Mode1 : uint {
		Normal = 0u,
		Alternate = 1u,
	}
}

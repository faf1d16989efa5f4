/*
 * Uint enum with Fine = 1 and Coarse = 2, reversing Precision's order; 0 is unnamed.
 */
namespace DeviceMessages {
	internal enum Precision2 : uint {
		Fine = 1u,
		Coarse = 2u,
	}
}

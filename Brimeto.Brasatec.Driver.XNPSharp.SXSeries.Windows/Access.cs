/*
 * Byte-sized enum with a single named value, ReadOnly = 1; zero has no name.
 */
namespace DeviceMessages {
	internal enum Access : byte {
		ReadOnly = 1,
	}
}

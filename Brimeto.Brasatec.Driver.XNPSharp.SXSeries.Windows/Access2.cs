/*
 * Byte-sized enum whose only named value is Locked = 1; zero has no name.
 */
namespace DeviceMessages {
	internal enum Access2 : byte {
		Locked = 1,
	}
}

/*
 * Byte enum whose only value is Default = 1; default(Mode2) is 0, not this member.
 */
namespace DeviceMessages {
	internal enum Mode2 : byte {
		Default = 1,
	}
}

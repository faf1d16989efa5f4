/*
 * Byte command codes 1 to 6; Pause is 1, so declaration order differs from value order.
 */
namespace DeviceMessages {
	internal enum Command : byte {
		Start = 2,
		Stop = 3,
		Pause = 1,
		Resume = 4,
		Reset = 5,
		Abort = 6,
	}
}

/*
 * Byte enum of values 0 to 5; the member for 3 is named Mode32.
 */
namespace DeviceMessages {
	internal enum Mode3 : byte {
		Mode0 = 0,
		Mode1 = 1,
		Mode2 = 2,
		Mode32 = 3,
		Mode4 = 4,
		Mode5 = 5,
	}
}

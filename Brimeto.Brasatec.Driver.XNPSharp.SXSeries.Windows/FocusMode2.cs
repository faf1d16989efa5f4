/*
 * Int modes in which Video1 and Video2 reuse the values 1 and 2 of FocusManual and FocusAuto, so
 * those values compare equal to both names.
 */
namespace DeviceMessages {
	internal enum FocusMode2 : int {
		FocusOff = 0,
		FocusManual = 1,
		FocusAuto = 2,
		Video1 = 1,
		Video2 = 2,
	}
}

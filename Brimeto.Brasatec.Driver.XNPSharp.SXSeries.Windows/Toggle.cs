/*
 * Byte Disabled = 0 and Enabled = 1; a default value reads as Disabled.
 */
namespace DeviceMessages {
	internal enum Toggle : byte {
		Disabled = 0,
		Enabled = 1,
	}
}

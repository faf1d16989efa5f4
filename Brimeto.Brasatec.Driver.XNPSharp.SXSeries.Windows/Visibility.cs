/*
 * Uint Hidden = 0 and Visible = 1; an unset value reads as Hidden.
 */
namespace DeviceMessages {
	internal enum Visibility : uint {
		Hidden = 0u,
		Visible = 1u,
	}
}

/*
 * Uint steps 1 to 3, each matching its name; 0 is unnamed.
 */
namespace DeviceMessages {
	internal enum Step : uint {
		Step1 = 1u,
		Step2 = 2u,
		Step3 = 3u,
	}
}

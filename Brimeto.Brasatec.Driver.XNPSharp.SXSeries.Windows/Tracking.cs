/*
 * Uint tracking modes Off = 0, Single = 1 and Continuous = 3, leaving 2 unnamed.
 */
using System;

namespace DeviceMessages {
	internal enum Tracking : uint {
		Off = 0u,
		Single = 1u,
		Continuous = 3u,
	}
}

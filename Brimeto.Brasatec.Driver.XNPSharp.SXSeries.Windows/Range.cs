/*
 * Uint range levels Low = 0, Medium = 1 and High = 2; Low is the default.
 */
using System;

namespace DeviceMessages {
	internal enum Range : uint {
		Low = 0u,
		Medium = 1u,
		High = 2u,
	}
}

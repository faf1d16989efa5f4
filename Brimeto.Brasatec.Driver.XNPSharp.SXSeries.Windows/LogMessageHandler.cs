/*
 * Delegate type for callbacks that take one text message and return nothing.
 */
namespace DeviceMessages {
	internal delegate void LogMessageHandler(string text);
}

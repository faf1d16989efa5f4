/*
 * Uint reason codes for server events: None is 0, followed by 1 and 2.
 */
namespace Brimeto.Core.Supervisor
{
    internal enum ServerEventReason : uint
    {
        None = 0,
        CapabilitiesChanged = 1,
        DeviceQuestion = 2
    }
}

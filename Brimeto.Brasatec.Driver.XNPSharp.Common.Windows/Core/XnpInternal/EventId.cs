/*
 * Byte event ids 112, 113 and 115, plus MaintenanceServiceNeeded at 1, with no member taking 114.
 */
namespace Brimeto.Core.XnpInternal
{
    /// <summary>
    /// Event Id
    /// </summary>
    internal enum EventId : byte
    {
        PowerStateReached = 112,
        CapabilitiesChanged = 113,
        MyCurrentSystemTime = 115,
        MaintenanceServiceNeeded = 1
    }
}

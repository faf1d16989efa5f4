/*
 * Byte internal function codes between 100 and 117, with gaps and not in numeric order:
 * VerifySyncTime, 115, precedes GetSyncTime, 113.
 */
namespace Brimeto.Core.XnpInternal
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        RegisterClient = 100,
        TraceSettings = 104,
        UnregisterClient = 105,
        SetPowerState = 106,
        GetPowerState = 108,
        SetSyncTime = 109,
        SyncClockAvailable = 110,
        GetCapabilities = 111,
        VerifySyncTime = 115,
        GetSyncTime = 113,
        GetFirmwareVersion = 114,
        GetCapabilitiesV2 = 116,
        PrepareStateChange = 117
    }
}

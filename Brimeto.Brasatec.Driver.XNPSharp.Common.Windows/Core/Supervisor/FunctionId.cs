/*
 * Byte function codes for supervisor requests, each value from 1 to 53 used once, but not declared
 * in numeric order, so a new code must be checked against the whole list.
 */
namespace Brimeto.Core.Supervisor
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        Subscribe = 1,
        GetDeviceInfo = 2,
        RegisterDevice = 3,
        RegisterClientToDevice = 4,
        UnregisterDevice = 5,
        /// <summary>
        /// TraceSettings is 7 and is listed before UnregisterClientFromDevice at 6.
        /// </summary>
        TraceSettings = 7,
        UnregisterClientFromDevice = 6,
        RegisterClientToSupervisor = 9,
        UnregisterClientFromSupervisor = 10,
        GetClientInfo = 11,
        TrafficLog = 12,
        GetTrafficSettings = 13,
        CollectLogData = 14,
        GetCapabilities = 15,
        /// <summary>
        /// GetCapabilitiesV2 takes 30 but is placed beside GetCapabilities rather than in numeric
        /// position.
        /// </summary>
        GetCapabilitiesV2 = 30,
        UnlockAccessLevel = 16,
        SetState = 17,
        GetState = 18,
        RebootDevice = 19,
        GetInstrumentInfo = 20,
        SetUsbPortsPower = 21,
        GetUsbPositions = 22,
        GetDeviceState = 23,
        /// <summary>
        /// GetDeviceFirmwareVersions fills the gap at 8, between 7 and 9.
        /// </summary>
        GetDeviceFirmwareVersions = 8,
        CreateSession = 24,
        ResumeSession = 25,
        JoinSession = 26,
        TryTerminateSession = 27,
        GetSessionInfo = 28,
        AbandonSession = 29,
        GetUnlockAccessCode = 31,
        GetCapabilitiesEx = 32,
        SetSystemTime = 33,
        GetSystemTime = 34,
        ReadDeviceTraceSettings = 35,
        DeviceTraceMaskBitInformation = 36,
        StoreDeviceTraceStartSettings = 37,
        ClearDeviceStoredTraceSettings = 38,
        GetLinkAdapters = 39,
        /// <summary>
        /// The same names appear in WirelessNetworking.FunctionId, but the values are 40 and 41
        /// here and 13 and 14 there.
        /// </summary>
        SetActiveRadio = 40,
        GetActiveRadio = 41,

        ClearLogData = 42,

        /// <summary>
        /// RegisterClientToSupervisor2 is a separate code, 43, alongside RegisterClientToSupervisor
        /// at 9.
        /// </summary>
        RegisterClientToSupervisor2 = 43,
        CapabilityRootCause = 44,

        TryUnlockWithPin = 45,
        UnlockWithPuk = 46,

        GetLowestAllowedFwVersion = 47,
        SetLowestAllowedFwVersion = 48,

        GetNextServiceDate = 49,
        SetNextServiceDate = 50,
        GetHwWarrantyDate = 51,
        SetHwWarrantyDate = 52,

        VerifyConfiguration = 53
    }
}

/*
 * Byte function codes for supervisor diagnostics, consecutive from 0x01 to 0x16 in declaration
 * order, so the next free code is 0x17.
 */
namespace Brimeto.Core.SupervisorDiagnostic
{
    internal enum FunctionId : byte
    {
        AutoConfigMountedDevices            = 0x01,
        CheckLockedOperatingSystem          = 0x02,
        ResetServiceStatus                  = 0x03,
        ReadAllOwire                        = 0x04,
        VerifyCapabilitiesWithOWire         = 0x05,
        VerifyMountedDevices                = 0x06,
        GetProtocolVersions                 = 0x07,
        GetTransitionErrors                 = 0x08,
        ClearTransitionError                = 0x09,
        GetDeviceHandlerStates              = 0x0A,
        GetInternalCapabilitiesV2           = 0x0B,
        VerifyDeviceStates                  = 0x0C,
        SetDeviceTestMode                   = 0x0D,
        GetDeviceTestMode                   = 0x0E,
        SetDevicePowerState                 = 0x0F,
        /// <summary>
        /// ClearOwireCache is 0x10, and OneWireManagement.FunctionId has a separate
        /// ClearOneWireCache at 1.
        /// </summary>
        ClearOwireCache                     = 0x10,
        GetNetworkAdapters                  = 0x11,
        PerformTestAction                   = 0x12,
        /// <summary>
        /// RunProcess is 0x13, which is 19, the same number as the RunProcessCompleted event id.
        /// </summary>
        RunProcess                          = 0x13,
        GetOwireBusStatusAtScan             = 0x14,
        SimulateShutdown                    = 0x15,
        /// <summary>
        /// RunFileCheck is 0x16, that is 22, while its completion event id is 1, so the two numbers
        /// do not pair up.
        /// </summary>
        RunFileCheck                        = 0x16,
    }
}

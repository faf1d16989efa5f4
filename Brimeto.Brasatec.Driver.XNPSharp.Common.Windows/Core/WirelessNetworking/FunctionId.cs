/*
 * Byte wireless networking function codes, 1 to 16 in order, except TestInfrastructureNetwork,
 * which is set apart at 0xF1.
 */
namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Function Id
    /// </summary>
    internal enum FunctionId : byte
    {
        WirelessScan = 1,
        SetUserCredentials = 2,
        InstallCertificate = 3,
        TestInfrastructureNetwork = 0xF1,
        GetNetworkInfo = 4,
        SetNetworkInfo = 5,
        SetChannelRange = 6,
        GetChannelRange = 7,
        GetUser = 8,
        GetInterfaceState = 9,
        GetCirronetNetworkConfiguration = 10,
        SetCirronetNetworkConfiguration = 11,
        ApplyWirelessChanges = 12,
        SetActiveRadio = 13,
        GetActiveRadio = 14,
        RevertWirelessChanges = 15,
        /// <summary>
        /// ApplyWirelessChanges2 is a separate code, 16, next to ApplyWirelessChanges at 12.
        /// </summary>
        ApplyWirelessChanges2 = 16
    }
}

namespace Brimeto.Core.SupervisorDiagnostic
{
    /// <summary>
    /// Specify the requested simulation shutdown reason to be reported once returned from boot state.
    /// </summary>
    internal enum SimulateShutdownReason : uint
    {
        /// <summary>
        /// No zero member is defined, so a field that has not been set does not match any reason.
        /// </summary>
        BatteryLow  = 0x00000001,       // Battery low (SIGBATT)
        Button      = 0x00000002,       // Power button activated (SIGTERM)
        Heat        = 0x00000003,       // Temperature too high
    }
}

namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Timeframe type for network configuration changes
    /// </summary>
    internal enum ApplyChangesTimeframe : uint
    {
        /// <summary>
        /// Changes will be done immediately. Any ongoing communications might be disrupted.
        /// </summary>
        Immediate = 0,

        /// <summary>
        /// Wireless radio is set to changed after existing connections are closed (e.g. XNP client connection is severed).
        /// </summary>
        CurrentConnectionClose = 1
    }
}

namespace Brimeto.Core.WirelessNetworking
{
    /// <summary>
    /// Event Id 
    /// </summary>
    internal enum EventId : byte
    {
        /// <summary>
        /// Occurs when wifi changes becomes applied
        /// </summary>
        WirelessChangesApplied = 1
    }
}
